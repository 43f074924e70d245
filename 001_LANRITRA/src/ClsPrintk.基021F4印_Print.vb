' Builds and runs the two print queries for the 基021F4 report: one reads 様式21HF4, 様式21HF42 and
' 様式21HF43, the other reads the N-suffixed copies of those tables and checks a different selection
' column, and otherwise the two SQL texts are the same. Each function assembles a SELECT string
' from shared page-level values (gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gikbn1), so those
' must be set before either is called. The finished string and a report name go to PrintExec,
' whose Boolean result is passed back. Any exception PrintExec raises is rethrown with the report
' name prepended.
Imports System.Data.OleDb
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Math
Imports System.Web.UI

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

#Region "基021F4"
    ''' <summary>
    ''' Returns True only when PrintExec reports success for the 基021F4印 query. Its rows are keyed
    ''' by year, prefecture and insurer, and each key must be present in all three 様式21HF4 tables
    ''' and pass the filters in the WHERE clause below.
    ''' </summary>
    Function 基021F4印_Print() As Boolean
        Dim swReturn As Boolean = False
        Dim strSQL As String = ""

        ' Every column is aliased as table alias, underscore and column name. This keeps
        ' same-named columns such as hm1.TNM and tm1.TNM apart in the result set.
        strSQL = "select "
        strSQL &= " tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= ",tb1.H091I as tb1_H091I"
        strSQL &= ",tb1.H092I as tb1_H092I"
        strSQL &= ",tb1.H093I as tb1_H093I"
        strSQL &= ",tb1.H094I as tb1_H094I"
        strSQL &= ",tb1.H095I as tb1_H095I"
        strSQL &= ",tb1.H096I as tb1_H096I"
        strSQL &= ",tb1.H097I as tb1_H097I"
        strSQL &= ",tb1.H098I as tb1_H098I"
        strSQL &= ",tb1.H099I as tb1_H099I"
        strSQL &= ",tb1.H100I as tb1_H100I"
        strSQL &= ",tb1.H09101 as tb1_H09101"
        strSQL &= ",tb1.H09102 as tb1_H09102"
        strSQL &= ",tb1.H09103 as tb1_H09103"
        strSQL &= ",tb1.H09104 as tb1_H09104"
        strSQL &= ",tb1.H09201 as tb1_H09201"
        strSQL &= ",tb1.H09202 as tb1_H09202"
        strSQL &= ",tb1.H09203 as tb1_H09203"
        strSQL &= ",tb1.H09204 as tb1_H09204"
        strSQL &= ",tb1.H09301 as tb1_H09301"
        strSQL &= ",tb1.H09302 as tb1_H09302"
        strSQL &= ",tb1.H09303 as tb1_H09303"
        strSQL &= ",tb1.H09304 as tb1_H09304"
        strSQL &= ",tb1.H09401 as tb1_H09401"
        strSQL &= ",tb1.H09402 as tb1_H09402"
        strSQL &= ",tb1.H09403 as tb1_H09403"
        strSQL &= ",tb1.H09404 as tb1_H09404"
        strSQL &= ",tb1.H09501 as tb1_H09501"
        strSQL &= ",tb1.H09502 as tb1_H09502"
        strSQL &= ",tb1.H09503 as tb1_H09503"
        strSQL &= ",tb1.H09504 as tb1_H09504"
        strSQL &= ",tb1.H09601 as tb1_H09601"
        strSQL &= ",tb1.H09602 as tb1_H09602"
        strSQL &= ",tb1.H09603 as tb1_H09603"
        strSQL &= ",tb1.H09604 as tb1_H09604"
        strSQL &= ",tb1.H09701 as tb1_H09701"
        strSQL &= ",tb1.H09702 as tb1_H09702"
        strSQL &= ",tb1.H09703 as tb1_H09703"
        strSQL &= ",tb1.H09704 as tb1_H09704"
        strSQL &= ",tb1.H09801 as tb1_H09801"
        strSQL &= ",tb1.H09802 as tb1_H09802"
        strSQL &= ",tb1.H09803 as tb1_H09803"
        strSQL &= ",tb1.H09804 as tb1_H09804"
        strSQL &= ",tb1.H09901 as tb1_H09901"
        strSQL &= ",tb1.H09902 as tb1_H09902"
        strSQL &= ",tb1.H09903 as tb1_H09903"
        strSQL &= ",tb1.H09904 as tb1_H09904"
        strSQL &= ",tb1.H10001 as tb1_H10001"
        strSQL &= ",tb1.H10002 as tb1_H10002"
        strSQL &= ",tb1.H10003 as tb1_H10003"
        strSQL &= ",tb1.H10004 as tb1_H10004"
        strSQL &= ",tb1.H01001 as tb1_H01001"
        strSQL &= ",tb1.H01002 as tb1_H01002"
        strSQL &= ",tb1.H01003 as tb1_H01003"
        strSQL &= ",tb1.H01004 as tb1_H01004"
        strSQL &= ",tb2.H112I as tb2_H112I"
        strSQL &= ",tb2.H115I as tb2_H115I"
        strSQL &= ",tb2.H118I as tb2_H118I"
        strSQL &= ",tb2.H131I as tb2_H131I"
        strSQL &= ",tb2.H132I as tb2_H132I"
        strSQL &= ",tb2.H152I as tb2_H152I"
        strSQL &= ",tb2.H133I as tb2_H133I"
        strSQL &= ",tb2.H134I as tb2_H134I"
        strSQL &= ",tb2.H136I as tb2_H136I"
        strSQL &= ",tb2.H137I as tb2_H137I"
        strSQL &= ",tb2.H139I as tb2_H139I"
        strSQL &= ",tb2.H140I as tb2_H140I"
        strSQL &= ",tb2.H158I as tb2_H158I"
        strSQL &= ",tb2.H138I as tb2_H138I"
        strSQL &= ",tb2.H135I as tb2_H135I"
        strSQL &= ",tb2.H155I as tb2_H155I"
        strSQL &= ",tb2.H11201 as tb2_H11201"
        strSQL &= ",tb2.H11202 as tb2_H11202"
        strSQL &= ",tb2.H11203 as tb2_H11203"
        strSQL &= ",tb2.H11204 as tb2_H11204"
        strSQL &= ",tb2.H11501 as tb2_H11501"
        strSQL &= ",tb2.H11502 as tb2_H11502"
        strSQL &= ",tb2.H11503 as tb2_H11503"
        strSQL &= ",tb2.H11504 as tb2_H11504"
        strSQL &= ",tb2.H11801 as tb2_H11801"
        strSQL &= ",tb2.H11802 as tb2_H11802"
        strSQL &= ",tb2.H11803 as tb2_H11803"
        strSQL &= ",tb2.H11804 as tb2_H11804"
        strSQL &= ",tb2.H13201 as tb2_H13201"
        strSQL &= ",tb2.H13202 as tb2_H13202"
        strSQL &= ",tb2.H13203 as tb2_H13203"
        strSQL &= ",tb2.H13204 as tb2_H13204"
        strSQL &= ",tb2.H15201 as tb2_H15201"
        strSQL &= ",tb2.H15202 as tb2_H15202"
        strSQL &= ",tb2.H15203 as tb2_H15203"
        strSQL &= ",tb2.H15204 as tb2_H15204"
        strSQL &= ",tb2.H13501 as tb2_H13501"
        strSQL &= ",tb2.H13502 as tb2_H13502"
        strSQL &= ",tb2.H13503 as tb2_H13503"
        strSQL &= ",tb2.H13504 as tb2_H13504"
        strSQL &= ",tb2.H15501 as tb2_H15501"
        strSQL &= ",tb2.H15502 as tb2_H15502"
        strSQL &= ",tb2.H15503 as tb2_H15503"
        strSQL &= ",tb2.H15504 as tb2_H15504"
        strSQL &= ",tb2.H13801 as tb2_H13801"
        strSQL &= ",tb2.H13802 as tb2_H13802"
        strSQL &= ",tb2.H13803 as tb2_H13803"
        strSQL &= ",tb2.H13804 as tb2_H13804"
        strSQL &= ",tb2.H15801 as tb2_H15801"
        strSQL &= ",tb2.H15802 as tb2_H15802"
        strSQL &= ",tb2.H15803 as tb2_H15803"
        strSQL &= ",tb2.H15804 as tb2_H15804"
        strSQL &= ",tb2.H13101 as tb2_H13101"
        strSQL &= ",tb2.H13102 as tb2_H13102"
        strSQL &= ",tb2.H13103 as tb2_H13103"
        strSQL &= ",tb2.H13104 as tb2_H13104"
        strSQL &= ",tb2.H13301 as tb2_H13301"
        strSQL &= ",tb2.H13302 as tb2_H13302"
        strSQL &= ",tb2.H13303 as tb2_H13303"
        strSQL &= ",tb2.H13304 as tb2_H13304"
        strSQL &= ",tb2.H13401 as tb2_H13401"
        strSQL &= ",tb2.H13402 as tb2_H13402"
        strSQL &= ",tb2.H13403 as tb2_H13403"
        strSQL &= ",tb2.H13404 as tb2_H13404"
        strSQL &= ",tb2.H13601 as tb2_H13601"
        strSQL &= ",tb2.H13602 as tb2_H13602"
        strSQL &= ",tb2.H13603 as tb2_H13603"
        strSQL &= ",tb2.H13604 as tb2_H13604"
        strSQL &= ",tb2.H13701 as tb2_H13701"
        strSQL &= ",tb2.H13702 as tb2_H13702"
        strSQL &= ",tb2.H13703 as tb2_H13703"
        strSQL &= ",tb2.H13704 as tb2_H13704"
        strSQL &= ",tb2.H13901 as tb2_H13901"
        strSQL &= ",tb2.H13902 as tb2_H13902"
        strSQL &= ",tb2.H13903 as tb2_H13903"
        strSQL &= ",tb2.H13904 as tb2_H13904"
        strSQL &= ",tb2.H14001 as tb2_H14001"
        strSQL &= ",tb2.H14002 as tb2_H14002"
        strSQL &= ",tb2.H14003 as tb2_H14003"
        strSQL &= ",tb2.H14004 as tb2_H14004"
        strSQL &= ",tb3.H172I as tb3_H172I"
        strSQL &= ",tb3.H192I as tb3_H192I"
        strSQL &= ",tb3.H175I as tb3_H175I"
        strSQL &= ",tb3.H178I as tb3_H178I"
        strSQL &= ",tb3.H195I as tb3_H195I"
        strSQL &= ",tb3.H198I as tb3_H198I"
        strSQL &= ",tb3.H17201 as tb3_H17201"
        strSQL &= ",tb3.H17202 as tb3_H17202"
        strSQL &= ",tb3.H17203 as tb3_H17203"
        strSQL &= ",tb3.H17204 as tb3_H17204"
        strSQL &= ",tb3.H19201 as tb3_H19201"
        strSQL &= ",tb3.H19202 as tb3_H19202"
        strSQL &= ",tb3.H19203 as tb3_H19203"
        strSQL &= ",tb3.H19204 as tb3_H19204"
        strSQL &= ",tb3.H17501 as tb3_H17501"
        strSQL &= ",tb3.H17502 as tb3_H17502"
        strSQL &= ",tb3.H17503 as tb3_H17503"
        strSQL &= ",tb3.H17504 as tb3_H17504"
        strSQL &= ",tb3.H17801 as tb3_H17801"
        strSQL &= ",tb3.H17802 as tb3_H17802"
        strSQL &= ",tb3.H17803 as tb3_H17803"
        strSQL &= ",tb3.H17804 as tb3_H17804"
        strSQL &= ",tb3.H19501 as tb3_H19501"
        strSQL &= ",tb3.H19502 as tb3_H19502"
        strSQL &= ",tb3.H19503 as tb3_H19503"
        strSQL &= ",tb3.H19504 as tb3_H19504"
        strSQL &= ",tb3.H19801 as tb3_H19801"
        strSQL &= ",tb3.H19802 as tb3_H19802"
        strSQL &= ",tb3.H19803 as tb3_H19803"
        strSQL &= ",tb3.H19804 as tb3_H19804"
        ' hm1 and tm1 come from left joins, so these columns are null when the insurer or
        ' prefecture has no master row, and the data row is still returned.
        strSQL &= ", hm1.TNM as hm1_TNM"
        strSQL &= ", hm1.HNM as hm1_HNM"
        strSQL &= ", tm1.TNM as tm1_TNM"
        ' Gives the insurer code as three zero-padded digits, using oldhcd when it is positive and
        ' hcd otherwise. For example, oldhcd 0 with hcd 7 gives '007', and oldhcd 12 gives '012'.
        ' FM drops the leading sign space that to_char would otherwise add. With no master row
        ' both codes are null and the result is null.
        strSQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is returned as 24-hour text, so a time of five past one in the afternoon
        ' reads 13:05:00.
        strSQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' gm1, gm2 and gm3 give the era name and era start date covering gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ and
        ' stuki_date respectively.
        strSQL &= ", gm1.GENGO as gm1_GENGO"
        strSQL &= ", gm1.SDATE as gm1_SDATE"
        strSQL &= ", gm2.GENGO as gm2_GENGO"
        strSQL &= ", gm2.SDATE as gm2_SDATE"
        strSQL &= ", gm3.GENGO as gm3_GENGO"
        strSQL &= ", gm3.SDATE as gm3_SDATE"
        Dim stuki_date As Date
        ' And binds tighter than Or, so the test reads (1 to 299) Or 0 Or 999. Insurer numbers in
        ' that set step back three months from gﾈﾝｹﾞﾂ, and all others step back two. For example,
        ' with gﾈﾝｹﾞﾂ 2020-06-01, insurer 150 gives 2020-03-01 and insurer 300 gives 2020-04-01.
        ' IIf evaluates both DateAdd calls and returns an Object that is converted to Date here.
        stuki_date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki_date becomes a constant text column on every row. Plain concatenation uses the
        ' current culture's default Date-to-string form, not the yyyyMMdd form used for the gm3
        ' join.
        strSQL &= ",'" & stuki_date & "' as stuki"
        strSQL &= " from 様式21HF4 as tb1"
        ' These are inner joins on the full year/prefecture/insurer key, so a tb1 row with no
        ' matching row in tb2 or tb3 is left out of the report entirely.
        strSQL &= " inner join 様式21HF42 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL &= " inner join 様式21HF43 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The GROUP BY over every selected column collapses identical status rows. DIV='K' sits in
        ' the join condition rather than the WHERE clause, so a tb1 row without a K status row
        ' still appears with null status columns. Status rows that differ in any column for the
        ' same key each produce their own output row.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' The GENGO joins are not tied to tb1. Each picks the GENGO rows whose SDATE to EDATE
        ' range covers the given date. The dates are written as fixed-width yyyyMMdd text, so text
        ' order matches date order. If no range covers the date, the columns are null. If ranges
        ' overlap, every output row is repeated once per matching era row.
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki_date.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki_date.ToString("yyyyMMdd") & "'"
        ' Year and prefecture are inlined as literals, so the query only ever covers one year and
        ' one prefecture.
        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSQL &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        ' gikbn1 chooses the insurer scope inside the SQL itself. With 0, only the insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is kept. With 1, every insurer in the prefecture whose master SEL is 1 is
        ' kept. Any other value satisfies neither branch and yields no rows.
        strSQL &= "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") "
        ' When the insurer has no master row, the scalar subquery returns null, the comparison is
        ' not true, and the row is dropped even with gikbn1 set to 1.
        strSQL &= " or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' A key is printed only if 基様式選択表 holds Y021F = 1 for that year, prefecture and insurer. A
        ' missing selection row gives null and excludes the key.
        strSQL &= " and   (select Y021F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        ' Rows are ordered by year, prefecture and insurer ascending, so a multi-insurer run comes
        ' out in insurer-number order.
        strSQL &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSQL &= ";"

        ' Only the PrintExec call is inside Try. An error while building the string, such as a
        ' failed IIf conversion, propagates without the report-name prefix.
        Try
            ' The report name 基021F4印 is passed along with the SQL. A False return from PrintExec
            ' leaves swReturn False.
            If PrintExec("基021F4印", strSQL) Then
                swReturn = True
            End If

        Catch ex As Exception
            ' The report name is joined directly to the original message with no separator, and
            ' the original exception is kept as InnerException.
            Throw New Exception("基021F4印" & ex.Message, ex)
        End Try

        ' Returns False when PrintExec returns False. Failures come back as exceptions, never as
        ' False from this function's own code.
        Return swReturn

    End Function
    ''' <summary>
    ''' Builds the same column list, joins and filters as 基021F4印_Print, but reads 様式21HF4N,
    ''' 様式21HF42N and 様式21HF43N and is gated by Y021FN. The two column lists are written out
    ''' separately, so a column added to one query is missing from the other until it is added there
    ''' as well.
    ''' </summary>
    Function 基021F4続印_Print() As Boolean
        Dim swReturn As Boolean = False
        Dim strSQL As String = ""

        strSQL = "select "
        strSQL &= " tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= ",tb1.H091I as tb1_H091I"
        strSQL &= ",tb1.H092I as tb1_H092I"
        strSQL &= ",tb1.H093I as tb1_H093I"
        strSQL &= ",tb1.H094I as tb1_H094I"
        strSQL &= ",tb1.H095I as tb1_H095I"
        strSQL &= ",tb1.H096I as tb1_H096I"
        strSQL &= ",tb1.H097I as tb1_H097I"
        strSQL &= ",tb1.H098I as tb1_H098I"
        strSQL &= ",tb1.H099I as tb1_H099I"
        strSQL &= ",tb1.H100I as tb1_H100I"
        strSQL &= ",tb1.H09101 as tb1_H09101"
        strSQL &= ",tb1.H09102 as tb1_H09102"
        strSQL &= ",tb1.H09103 as tb1_H09103"
        strSQL &= ",tb1.H09104 as tb1_H09104"
        strSQL &= ",tb1.H09201 as tb1_H09201"
        strSQL &= ",tb1.H09202 as tb1_H09202"
        strSQL &= ",tb1.H09203 as tb1_H09203"
        strSQL &= ",tb1.H09204 as tb1_H09204"
        strSQL &= ",tb1.H09301 as tb1_H09301"
        strSQL &= ",tb1.H09302 as tb1_H09302"
        strSQL &= ",tb1.H09303 as tb1_H09303"
        strSQL &= ",tb1.H09304 as tb1_H09304"
        strSQL &= ",tb1.H09401 as tb1_H09401"
        strSQL &= ",tb1.H09402 as tb1_H09402"
        strSQL &= ",tb1.H09403 as tb1_H09403"
        strSQL &= ",tb1.H09404 as tb1_H09404"
        strSQL &= ",tb1.H09501 as tb1_H09501"
        strSQL &= ",tb1.H09502 as tb1_H09502"
        strSQL &= ",tb1.H09503 as tb1_H09503"
        strSQL &= ",tb1.H09504 as tb1_H09504"
        strSQL &= ",tb1.H09601 as tb1_H09601"
        strSQL &= ",tb1.H09602 as tb1_H09602"
        strSQL &= ",tb1.H09603 as tb1_H09603"
        strSQL &= ",tb1.H09604 as tb1_H09604"
        strSQL &= ",tb1.H09701 as tb1_H09701"
        strSQL &= ",tb1.H09702 as tb1_H09702"
        strSQL &= ",tb1.H09703 as tb1_H09703"
        strSQL &= ",tb1.H09704 as tb1_H09704"
        strSQL &= ",tb1.H09801 as tb1_H09801"
        strSQL &= ",tb1.H09802 as tb1_H09802"
        strSQL &= ",tb1.H09803 as tb1_H09803"
        strSQL &= ",tb1.H09804 as tb1_H09804"
        strSQL &= ",tb1.H09901 as tb1_H09901"
        strSQL &= ",tb1.H09902 as tb1_H09902"
        strSQL &= ",tb1.H09903 as tb1_H09903"
        strSQL &= ",tb1.H09904 as tb1_H09904"
        strSQL &= ",tb1.H10001 as tb1_H10001"
        strSQL &= ",tb1.H10002 as tb1_H10002"
        strSQL &= ",tb1.H10003 as tb1_H10003"
        strSQL &= ",tb1.H10004 as tb1_H10004"
        strSQL &= ",tb1.H01001 as tb1_H01001"
        strSQL &= ",tb1.H01002 as tb1_H01002"
        strSQL &= ",tb1.H01003 as tb1_H01003"
        strSQL &= ",tb1.H01004 as tb1_H01004"
        strSQL &= ",tb2.H112I as tb2_H112I"
        strSQL &= ",tb2.H115I as tb2_H115I"
        strSQL &= ",tb2.H118I as tb2_H118I"
        strSQL &= ",tb2.H131I as tb2_H131I"
        strSQL &= ",tb2.H132I as tb2_H132I"
        strSQL &= ",tb2.H152I as tb2_H152I"
        strSQL &= ",tb2.H133I as tb2_H133I"
        strSQL &= ",tb2.H134I as tb2_H134I"
        strSQL &= ",tb2.H136I as tb2_H136I"
        strSQL &= ",tb2.H137I as tb2_H137I"
        strSQL &= ",tb2.H139I as tb2_H139I"
        strSQL &= ",tb2.H140I as tb2_H140I"
        strSQL &= ",tb2.H158I as tb2_H158I"
        strSQL &= ",tb2.H138I as tb2_H138I"
        strSQL &= ",tb2.H135I as tb2_H135I"
        strSQL &= ",tb2.H155I as tb2_H155I"
        strSQL &= ",tb2.H11201 as tb2_H11201"
        strSQL &= ",tb2.H11202 as tb2_H11202"
        strSQL &= ",tb2.H11203 as tb2_H11203"
        strSQL &= ",tb2.H11204 as tb2_H11204"
        strSQL &= ",tb2.H11501 as tb2_H11501"
        strSQL &= ",tb2.H11502 as tb2_H11502"
        strSQL &= ",tb2.H11503 as tb2_H11503"
        strSQL &= ",tb2.H11504 as tb2_H11504"
        strSQL &= ",tb2.H11801 as tb2_H11801"
        strSQL &= ",tb2.H11802 as tb2_H11802"
        strSQL &= ",tb2.H11803 as tb2_H11803"
        strSQL &= ",tb2.H11804 as tb2_H11804"
        strSQL &= ",tb2.H13201 as tb2_H13201"
        strSQL &= ",tb2.H13202 as tb2_H13202"
        strSQL &= ",tb2.H13203 as tb2_H13203"
        strSQL &= ",tb2.H13204 as tb2_H13204"
        strSQL &= ",tb2.H15201 as tb2_H15201"
        strSQL &= ",tb2.H15202 as tb2_H15202"
        strSQL &= ",tb2.H15203 as tb2_H15203"
        strSQL &= ",tb2.H15204 as tb2_H15204"
        strSQL &= ",tb2.H13501 as tb2_H13501"
        strSQL &= ",tb2.H13502 as tb2_H13502"
        strSQL &= ",tb2.H13503 as tb2_H13503"
        strSQL &= ",tb2.H13504 as tb2_H13504"
        strSQL &= ",tb2.H15501 as tb2_H15501"
        strSQL &= ",tb2.H15502 as tb2_H15502"
        strSQL &= ",tb2.H15503 as tb2_H15503"
        strSQL &= ",tb2.H15504 as tb2_H15504"
        strSQL &= ",tb2.H13801 as tb2_H13801"
        strSQL &= ",tb2.H13802 as tb2_H13802"
        strSQL &= ",tb2.H13803 as tb2_H13803"
        strSQL &= ",tb2.H13804 as tb2_H13804"
        strSQL &= ",tb2.H15801 as tb2_H15801"
        strSQL &= ",tb2.H15802 as tb2_H15802"
        strSQL &= ",tb2.H15803 as tb2_H15803"
        strSQL &= ",tb2.H15804 as tb2_H15804"
        strSQL &= ",tb2.H13101 as tb2_H13101"
        strSQL &= ",tb2.H13102 as tb2_H13102"
        strSQL &= ",tb2.H13103 as tb2_H13103"
        strSQL &= ",tb2.H13104 as tb2_H13104"
        strSQL &= ",tb2.H13301 as tb2_H13301"
        strSQL &= ",tb2.H13302 as tb2_H13302"
        strSQL &= ",tb2.H13303 as tb2_H13303"
        strSQL &= ",tb2.H13304 as tb2_H13304"
        strSQL &= ",tb2.H13401 as tb2_H13401"
        strSQL &= ",tb2.H13402 as tb2_H13402"
        strSQL &= ",tb2.H13403 as tb2_H13403"
        strSQL &= ",tb2.H13404 as tb2_H13404"
        strSQL &= ",tb2.H13601 as tb2_H13601"
        strSQL &= ",tb2.H13602 as tb2_H13602"
        strSQL &= ",tb2.H13603 as tb2_H13603"
        strSQL &= ",tb2.H13604 as tb2_H13604"
        strSQL &= ",tb2.H13701 as tb2_H13701"
        strSQL &= ",tb2.H13702 as tb2_H13702"
        strSQL &= ",tb2.H13703 as tb2_H13703"
        strSQL &= ",tb2.H13704 as tb2_H13704"
        strSQL &= ",tb2.H13901 as tb2_H13901"
        strSQL &= ",tb2.H13902 as tb2_H13902"
        strSQL &= ",tb2.H13903 as tb2_H13903"
        strSQL &= ",tb2.H13904 as tb2_H13904"
        strSQL &= ",tb2.H14001 as tb2_H14001"
        strSQL &= ",tb2.H14002 as tb2_H14002"
        strSQL &= ",tb2.H14003 as tb2_H14003"
        strSQL &= ",tb2.H14004 as tb2_H14004"
        strSQL &= ",tb3.H172I as tb3_H172I"
        strSQL &= ",tb3.H192I as tb3_H192I"
        strSQL &= ",tb3.H175I as tb3_H175I"
        strSQL &= ",tb3.H178I as tb3_H178I"
        strSQL &= ",tb3.H195I as tb3_H195I"
        strSQL &= ",tb3.H198I as tb3_H198I"
        strSQL &= ",tb3.H17201 as tb3_H17201"
        strSQL &= ",tb3.H17202 as tb3_H17202"
        strSQL &= ",tb3.H17203 as tb3_H17203"
        strSQL &= ",tb3.H17204 as tb3_H17204"
        strSQL &= ",tb3.H19201 as tb3_H19201"
        strSQL &= ",tb3.H19202 as tb3_H19202"
        strSQL &= ",tb3.H19203 as tb3_H19203"
        strSQL &= ",tb3.H19204 as tb3_H19204"
        strSQL &= ",tb3.H17501 as tb3_H17501"
        strSQL &= ",tb3.H17502 as tb3_H17502"
        strSQL &= ",tb3.H17503 as tb3_H17503"
        strSQL &= ",tb3.H17504 as tb3_H17504"
        strSQL &= ",tb3.H17801 as tb3_H17801"
        strSQL &= ",tb3.H17802 as tb3_H17802"
        strSQL &= ",tb3.H17803 as tb3_H17803"
        strSQL &= ",tb3.H17804 as tb3_H17804"
        strSQL &= ",tb3.H19501 as tb3_H19501"
        strSQL &= ",tb3.H19502 as tb3_H19502"
        strSQL &= ",tb3.H19503 as tb3_H19503"
        strSQL &= ",tb3.H19504 as tb3_H19504"
        strSQL &= ",tb3.H19801 as tb3_H19801"
        strSQL &= ",tb3.H19802 as tb3_H19802"
        strSQL &= ",tb3.H19803 as tb3_H19803"
        strSQL &= ",tb3.H19804 as tb3_H19804"
        ' The master and status columns use the same unsuffixed master tables as the first query,
        ' so both reports show identical names and status for a given key.
        strSQL &= ", hm1.TNM as hm1_TNM"
        strSQL &= ", hm1.HNM as hm1_HNM"
        strSQL &= ", tm1.TNM as tm1_TNM"
        strSQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        strSQL &= ", gm1.GENGO as gm1_GENGO"
        strSQL &= ", gm1.SDATE as gm1_SDATE"
        strSQL &= ", gm2.GENGO as gm2_GENGO"
        strSQL &= ", gm2.SDATE as gm2_SDATE"
        strSQL &= ", gm3.GENGO as gm3_GENGO"
        strSQL &= ", gm3.SDATE as gm3_SDATE"
        Dim stuki_date As Date
        ' Uses the same back-dating rule as the first function. For example, insurer 999 with
        ' gﾈﾝｹﾞﾂ 2021-01-01 gives 2020-10-01, and insurer 350 gives 2020-11-01.
        stuki_date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL &= ",'" & stuki_date & "' as stuki"
        ' The N tables are joined on the same year/prefecture/insurer key. A key present in
        ' 様式21HF4N but missing from either of the other N tables is dropped.
        strSQL &= " from 様式21HF4N as tb1"
        strSQL &= " inner join 様式21HF42N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL &= " inner join 様式21HF43N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The status join reads the same 調状況Ｆ rows with DIV='K' as the first query, not a separate
        ' N status, so both reports show the same check date and time.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki_date.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki_date.ToString("yyyyMMdd") & "'"
        ' The year, prefecture and gikbn1 scope filters behave exactly as in the first query,
        ' including the empty result for gikbn1 values other than 0 or 1.
        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSQL &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        strSQL &= "  and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") "
        strSQL &= " or  ( " & gikbn1.ToString() & " = 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' Gated by Y021FN rather than Y021F. Depending on those two columns, a key can be printed
        ' by either function, both, or neither.
        strSQL &= " and   (select Y021FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        strSQL &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSQL &= ";"

        Try
            ' Passes the report name 基021F4続印, which keeps this run distinct from 基021F4印 when
            ' PrintExec is called.
            If PrintExec("基021F4続印", strSQL) Then
                swReturn = True
            End If

        Catch ex As Exception
            ' The prefix 基021F4続印 identifies which of the two queries failed, and the original
            ' exception is kept as InnerException.
            Throw New Exception("基021F4続印" & ex.Message, ex)
        End Try

        ' As in the first function, False here means PrintExec returned False, not that an
        ' exception occurred.
        Return swReturn

    End Function
#End Region

End Class
