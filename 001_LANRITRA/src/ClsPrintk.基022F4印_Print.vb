' Builds and runs the data query for two printed forms that share one layout. Each public function
' assembles a single SELECT over three per-insurer tables joined on year, prefecture and insurer
' number. It adds insurer and prefecture names, a check-status row and three era lookups, then
' hands the text and a report name to PrintExec. Neither function takes parameters: the year, the
' reference month, the prefecture, the insurer and the selection mode all come from class- or
' module-level values that must be set before either call. The two functions differ only in the
' table set (the second reads the N-suffixed tables), the selection column they test and the
' report name, so a change to a column list, join or filter in one usually has to be copied to the
' other. Each returns True only when PrintExec reports success and rethrows any exception with the
' report name in front.
Option Strict Off
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms
Imports System.Data.OleDb

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

#Region "基022F4印刷"
    ''' <summary>
    ''' Returns False unless PrintExec accepts the query. The assignment to the function name below
    ''' sets that default, so a False from PrintExec needs no extra code to fall through.
    ''' </summary>
    Public Function 基022F4印_Print() As Boolean
        基022F4印_Print = False

        '印刷処理
        Dim pstrSQL As String = ""
        ' The select list is built one column per statement. Each alias carries its table prefix
        ' (tb1_, tb2_, hm1_, tm1_ and so on), which keeps same-named columns apart in the result:
        ' hm1.TNM and tm1.TNM come back as hm1_TNM and tm1_TNM.
        pstrSQL = "select "
        ' The three key columns come first. They are the same three columns that link tb2 and tb3
        ' to tb1 and that drive the final ORDER BY.
        pstrSQL = pstrSQL & " tb1.年度 as tb1_年度"
        pstrSQL = pstrSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        pstrSQL = pstrSQL & ",tb1.保険者番号 as tb1_保険者番号"
        pstrSQL = pstrSQL & ",tb1.省令8条 as tb1_省令8条"
        pstrSQL = pstrSQL & ",tb1.H091I as tb1_H091I"
        pstrSQL = pstrSQL & ",tb1.H092I as tb1_H092I"
        pstrSQL = pstrSQL & ",tb1.H093I as tb1_H093I"
        pstrSQL = pstrSQL & ",tb1.H094I as tb1_H094I"
        pstrSQL = pstrSQL & ",tb1.H095I as tb1_H095I"
        pstrSQL = pstrSQL & ",tb1.H096I as tb1_H096I"
        pstrSQL = pstrSQL & ",tb1.H097I as tb1_H097I"
        pstrSQL = pstrSQL & ",tb1.H098I as tb1_H098I"
        pstrSQL = pstrSQL & ",tb1.H099I as tb1_H099I"
        pstrSQL = pstrSQL & ",tb1.H100I as tb1_H100I"
        pstrSQL = pstrSQL & ",tb1.H09101 as tb1_H09101"
        pstrSQL = pstrSQL & ",tb1.H09102 as tb1_H09102"
        pstrSQL = pstrSQL & ",tb1.H09103 as tb1_H09103"
        pstrSQL = pstrSQL & ",tb1.H09104 as tb1_H09104"
        pstrSQL = pstrSQL & ",tb1.H09201 as tb1_H09201"
        pstrSQL = pstrSQL & ",tb1.H09202 as tb1_H09202"
        pstrSQL = pstrSQL & ",tb1.H09203 as tb1_H09203"
        pstrSQL = pstrSQL & ",tb1.H09204 as tb1_H09204"
        pstrSQL = pstrSQL & ",tb1.H09301 as tb1_H09301"
        pstrSQL = pstrSQL & ",tb1.H09302 as tb1_H09302"
        pstrSQL = pstrSQL & ",tb1.H09303 as tb1_H09303"
        pstrSQL = pstrSQL & ",tb1.H09304 as tb1_H09304"
        pstrSQL = pstrSQL & ",tb1.H09401 as tb1_H09401"
        pstrSQL = pstrSQL & ",tb1.H09402 as tb1_H09402"
        pstrSQL = pstrSQL & ",tb1.H09403 as tb1_H09403"
        pstrSQL = pstrSQL & ",tb1.H09404 as tb1_H09404"
        pstrSQL = pstrSQL & ",tb1.H09501 as tb1_H09501"
        pstrSQL = pstrSQL & ",tb1.H09502 as tb1_H09502"
        pstrSQL = pstrSQL & ",tb1.H09503 as tb1_H09503"
        pstrSQL = pstrSQL & ",tb1.H09504 as tb1_H09504"
        pstrSQL = pstrSQL & ",tb1.H09601 as tb1_H09601"
        pstrSQL = pstrSQL & ",tb1.H09602 as tb1_H09602"
        pstrSQL = pstrSQL & ",tb1.H09603 as tb1_H09603"
        pstrSQL = pstrSQL & ",tb1.H09604 as tb1_H09604"
        pstrSQL = pstrSQL & ",tb1.H09701 as tb1_H09701"
        pstrSQL = pstrSQL & ",tb1.H09702 as tb1_H09702"
        pstrSQL = pstrSQL & ",tb1.H09703 as tb1_H09703"
        pstrSQL = pstrSQL & ",tb1.H09704 as tb1_H09704"
        pstrSQL = pstrSQL & ",tb1.H09801 as tb1_H09801"
        pstrSQL = pstrSQL & ",tb1.H09802 as tb1_H09802"
        pstrSQL = pstrSQL & ",tb1.H09803 as tb1_H09803"
        pstrSQL = pstrSQL & ",tb1.H09804 as tb1_H09804"
        pstrSQL = pstrSQL & ",tb1.H09901 as tb1_H09901"
        pstrSQL = pstrSQL & ",tb1.H09902 as tb1_H09902"
        pstrSQL = pstrSQL & ",tb1.H09903 as tb1_H09903"
        pstrSQL = pstrSQL & ",tb1.H09904 as tb1_H09904"
        pstrSQL = pstrSQL & ",tb1.H10001 as tb1_H10001"
        pstrSQL = pstrSQL & ",tb1.H10002 as tb1_H10002"
        pstrSQL = pstrSQL & ",tb1.H10003 as tb1_H10003"
        pstrSQL = pstrSQL & ",tb1.H10004 as tb1_H10004"
        pstrSQL = pstrSQL & ",tb1.H01001 as tb1_H01001"
        pstrSQL = pstrSQL & ",tb1.H01002 as tb1_H01002"
        pstrSQL = pstrSQL & ",tb1.H01003 as tb1_H01003"
        pstrSQL = pstrSQL & ",tb1.H01004 as tb1_H01004"
        ' Columns from the second joined table. The order is not numeric (H152I sits between H132I
        ' and H133I, and H158I before H138I). The second function repeats this exact order, so
        ' keep both lists aligned when editing either one.
        pstrSQL = pstrSQL & ",tb2.H112I as tb2_H112I"
        pstrSQL = pstrSQL & ",tb2.H115I as tb2_H115I"
        pstrSQL = pstrSQL & ",tb2.H118I as tb2_H118I"
        pstrSQL = pstrSQL & ",tb2.H131I as tb2_H131I"
        pstrSQL = pstrSQL & ",tb2.H132I as tb2_H132I"
        pstrSQL = pstrSQL & ",tb2.H152I as tb2_H152I"
        pstrSQL = pstrSQL & ",tb2.H133I as tb2_H133I"
        pstrSQL = pstrSQL & ",tb2.H134I as tb2_H134I"
        pstrSQL = pstrSQL & ",tb2.H136I as tb2_H136I"
        pstrSQL = pstrSQL & ",tb2.H137I as tb2_H137I"
        pstrSQL = pstrSQL & ",tb2.H139I as tb2_H139I"
        pstrSQL = pstrSQL & ",tb2.H140I as tb2_H140I"
        pstrSQL = pstrSQL & ",tb2.H158I as tb2_H158I"
        pstrSQL = pstrSQL & ",tb2.H138I as tb2_H138I"
        pstrSQL = pstrSQL & ",tb2.H135I as tb2_H135I"
        pstrSQL = pstrSQL & ",tb2.H155I as tb2_H155I"
        pstrSQL = pstrSQL & ",tb2.H11201 as tb2_H11201"
        pstrSQL = pstrSQL & ",tb2.H11202 as tb2_H11202"
        pstrSQL = pstrSQL & ",tb2.H11203 as tb2_H11203"
        pstrSQL = pstrSQL & ",tb2.H11204 as tb2_H11204"
        pstrSQL = pstrSQL & ",tb2.H11501 as tb2_H11501"
        pstrSQL = pstrSQL & ",tb2.H11502 as tb2_H11502"
        pstrSQL = pstrSQL & ",tb2.H11503 as tb2_H11503"
        pstrSQL = pstrSQL & ",tb2.H11504 as tb2_H11504"
        pstrSQL = pstrSQL & ",tb2.H11801 as tb2_H11801"
        pstrSQL = pstrSQL & ",tb2.H11802 as tb2_H11802"
        pstrSQL = pstrSQL & ",tb2.H11803 as tb2_H11803"
        pstrSQL = pstrSQL & ",tb2.H11804 as tb2_H11804"
        pstrSQL = pstrSQL & ",tb2.H13201 as tb2_H13201"
        pstrSQL = pstrSQL & ",tb2.H13202 as tb2_H13202"
        pstrSQL = pstrSQL & ",tb2.H13203 as tb2_H13203"
        pstrSQL = pstrSQL & ",tb2.H13204 as tb2_H13204"
        pstrSQL = pstrSQL & ",tb2.H15201 as tb2_H15201"
        pstrSQL = pstrSQL & ",tb2.H15202 as tb2_H15202"
        pstrSQL = pstrSQL & ",tb2.H15203 as tb2_H15203"
        pstrSQL = pstrSQL & ",tb2.H15204 as tb2_H15204"
        pstrSQL = pstrSQL & ",tb2.H13501 as tb2_H13501"
        pstrSQL = pstrSQL & ",tb2.H13502 as tb2_H13502"
        pstrSQL = pstrSQL & ",tb2.H13503 as tb2_H13503"
        pstrSQL = pstrSQL & ",tb2.H13504 as tb2_H13504"
        pstrSQL = pstrSQL & ",tb2.H15501 as tb2_H15501"
        pstrSQL = pstrSQL & ",tb2.H15502 as tb2_H15502"
        pstrSQL = pstrSQL & ",tb2.H15503 as tb2_H15503"
        pstrSQL = pstrSQL & ",tb2.H15504 as tb2_H15504"
        pstrSQL = pstrSQL & ",tb2.H13801 as tb2_H13801"
        pstrSQL = pstrSQL & ",tb2.H13802 as tb2_H13802"
        pstrSQL = pstrSQL & ",tb2.H13803 as tb2_H13803"
        pstrSQL = pstrSQL & ",tb2.H13804 as tb2_H13804"
        pstrSQL = pstrSQL & ",tb2.H15801 as tb2_H15801"
        pstrSQL = pstrSQL & ",tb2.H15802 as tb2_H15802"
        pstrSQL = pstrSQL & ",tb2.H15803 as tb2_H15803"
        pstrSQL = pstrSQL & ",tb2.H15804 as tb2_H15804"
        pstrSQL = pstrSQL & ",tb2.H13101 as tb2_H13101"
        pstrSQL = pstrSQL & ",tb2.H13102 as tb2_H13102"
        pstrSQL = pstrSQL & ",tb2.H13103 as tb2_H13103"
        pstrSQL = pstrSQL & ",tb2.H13104 as tb2_H13104"
        pstrSQL = pstrSQL & ",tb2.H13301 as tb2_H13301"
        pstrSQL = pstrSQL & ",tb2.H13302 as tb2_H13302"
        pstrSQL = pstrSQL & ",tb2.H13303 as tb2_H13303"
        pstrSQL = pstrSQL & ",tb2.H13304 as tb2_H13304"
        pstrSQL = pstrSQL & ",tb2.H13401 as tb2_H13401"
        pstrSQL = pstrSQL & ",tb2.H13402 as tb2_H13402"
        pstrSQL = pstrSQL & ",tb2.H13403 as tb2_H13403"
        pstrSQL = pstrSQL & ",tb2.H13404 as tb2_H13404"
        pstrSQL = pstrSQL & ",tb2.H13601 as tb2_H13601"
        pstrSQL = pstrSQL & ",tb2.H13602 as tb2_H13602"
        pstrSQL = pstrSQL & ",tb2.H13603 as tb2_H13603"
        pstrSQL = pstrSQL & ",tb2.H13604 as tb2_H13604"
        pstrSQL = pstrSQL & ",tb2.H13701 as tb2_H13701"
        pstrSQL = pstrSQL & ",tb2.H13702 as tb2_H13702"
        pstrSQL = pstrSQL & ",tb2.H13703 as tb2_H13703"
        pstrSQL = pstrSQL & ",tb2.H13704 as tb2_H13704"
        pstrSQL = pstrSQL & ",tb2.H13901 as tb2_H13901"
        pstrSQL = pstrSQL & ",tb2.H13902 as tb2_H13902"
        pstrSQL = pstrSQL & ",tb2.H13903 as tb2_H13903"
        pstrSQL = pstrSQL & ",tb2.H13904 as tb2_H13904"
        pstrSQL = pstrSQL & ",tb2.H14001 as tb2_H14001"
        pstrSQL = pstrSQL & ",tb2.H14002 as tb2_H14002"
        pstrSQL = pstrSQL & ",tb2.H14003 as tb2_H14003"
        pstrSQL = pstrSQL & ",tb2.H14004 as tb2_H14004"
        ' Columns from the third joined table, again in the same non-numeric order as the matching
        ' block of the second function.
        pstrSQL = pstrSQL & ",tb3.H172I as tb3_H172I"
        pstrSQL = pstrSQL & ",tb3.H192I as tb3_H192I"
        pstrSQL = pstrSQL & ",tb3.H175I as tb3_H175I"
        pstrSQL = pstrSQL & ",tb3.H178I as tb3_H178I"
        pstrSQL = pstrSQL & ",tb3.H195I as tb3_H195I"
        pstrSQL = pstrSQL & ",tb3.H198I as tb3_H198I"
        pstrSQL = pstrSQL & ",tb3.H17201 as tb3_H17201"
        pstrSQL = pstrSQL & ",tb3.H17202 as tb3_H17202"
        pstrSQL = pstrSQL & ",tb3.H17203 as tb3_H17203"
        pstrSQL = pstrSQL & ",tb3.H17204 as tb3_H17204"
        pstrSQL = pstrSQL & ",tb3.H19201 as tb3_H19201"
        pstrSQL = pstrSQL & ",tb3.H19202 as tb3_H19202"
        pstrSQL = pstrSQL & ",tb3.H19203 as tb3_H19203"
        pstrSQL = pstrSQL & ",tb3.H19204 as tb3_H19204"
        pstrSQL = pstrSQL & ",tb3.H17501 as tb3_H17501"
        pstrSQL = pstrSQL & ",tb3.H17502 as tb3_H17502"
        pstrSQL = pstrSQL & ",tb3.H17503 as tb3_H17503"
        pstrSQL = pstrSQL & ",tb3.H17504 as tb3_H17504"
        pstrSQL = pstrSQL & ",tb3.H17801 as tb3_H17801"
        pstrSQL = pstrSQL & ",tb3.H17802 as tb3_H17802"
        pstrSQL = pstrSQL & ",tb3.H17803 as tb3_H17803"
        pstrSQL = pstrSQL & ",tb3.H17804 as tb3_H17804"
        pstrSQL = pstrSQL & ",tb3.H19501 as tb3_H19501"
        pstrSQL = pstrSQL & ",tb3.H19502 as tb3_H19502"
        pstrSQL = pstrSQL & ",tb3.H19503 as tb3_H19503"
        pstrSQL = pstrSQL & ",tb3.H19504 as tb3_H19504"
        pstrSQL = pstrSQL & ",tb3.H19801 as tb3_H19801"
        pstrSQL = pstrSQL & ",tb3.H19802 as tb3_H19802"
        pstrSQL = pstrSQL & ",tb3.H19803 as tb3_H19803"
        pstrSQL = pstrSQL & ",tb3.H19804 as tb3_H19804"
        ' Names from the insurer and prefecture masters. Both are left joins, so these come back
        ' null when no master row matches, and the data row is still printed.
        pstrSQL = pstrSQL & ", hm1.TNM as hm1_TNM"
        pstrSQL = pstrSQL & ", hm1.HNM as hm1_HNM"
        pstrSQL = pstrSQL & ", tm1.TNM as tm1_TNM"
        ' Insurer code text for the form: a positive oldhcd wins over hcd, and FM000 pads to three
        ' digits without the leading blank to_char reserves for a sign. For example, hcd 7 with
        ' oldhcd 0 gives 007, while oldhcd 12 gives 012. A null oldhcd makes the comparison
        ' unknown, so hcd is used.
        pstrSQL = pstrSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' Print flag and check date from the status subquery jm1; these are null when the insurer
        ' has no status row of division K.
        pstrSQL = pstrSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        pstrSQL = pstrSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Check time is rendered as 24-hour text, so an afternoon time of fourteen fifteen reads
        ' 14:15:00.
        pstrSQL = pstrSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and era start for three dates: gm1 for the fiscal-year value, gm2 for the
        ' reference month, and gm3 for the shifted month computed below. The gm3 join is added
        ' after dumdate is computed because it needs that value.
        pstrSQL = pstrSQL & ", gm1.GENGO as gm1_GENGO"
        pstrSQL = pstrSQL & ", gm1.SDATE as gm1_SDATE"
        pstrSQL = pstrSQL & ", gm2.GENGO as gm2_GENGO"
        pstrSQL = pstrSQL & ", gm2.SDATE as gm2_SDATE"
        pstrSQL = pstrSQL & ", gm3.GENGO as gm3_GENGO"
        pstrSQL = pstrSQL & ", gm3.SDATE as gm3_SDATE"
        '年月取得
        Dim dumdate As Date '月をラップする変数
        ' And binds tighter than Or, so the test reads as (1 to 299) or 0 or 999. Those insurer
        ' numbers step back three months from gﾈﾝｹﾞﾂ, and every other number steps back two. For
        ' example, with gﾈﾝｹﾞﾂ in month 6, insurer 150 gives month 3 and insurer 300 gives month
        ' 4; month 2 minus three gives month 11 of the year before. IIf evaluates both DateAdd
        ' calls before choosing and returns Object, which Option Strict Off lets the assignment
        ' convert to Date.
        dumdate = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' dumdate goes into the select list as a quoted literal named stuki, using VB's default
        ' Date-to-string conversion. That conversion follows the current culture, unlike the fixed
        ' yyyyMMdd text used in the era joins below, so whatever reads stuki receives
        ' culture-dependent text.
        pstrSQL = pstrSQL & ",'" & dumdate & "' as stuki"
        ' tb1 is the driving table. The inner joins to tb2 and tb3 on the full three-part key keep
        ' only keys present in all three tables, so an insurer missing from either companion table
        ' prints nothing.
        pstrSQL = pstrSQL & " from 様式22HF4 as tb1"
        pstrSQL = pstrSQL & " inner join 様式22HF42 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        pstrSQL = pstrSQL & " inner join 様式22HF43 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' Master lookups are left joins on prefecture and insurer codes, so a missing master row
        ' empties the name columns rather than dropping the data row.
        pstrSQL = pstrSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        pstrSQL = pstrSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The derived table lists distinct status rows, because grouping by every selected column
        ' acts like DISTINCT. DIV='K' sits in the join condition rather than in WHERE, so insurers
        ' without a K row still print with null status fields. If one key has several distinct K
        ' rows, the tb1 row appears once per such row.
        pstrSQL = pstrSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' None of the GENGO joins refers to tb1. Each one picks the era rows whose inclusive SDATE
        ' to EDATE range contains the given date, compared as eight-digit yyyyMMdd text, which
        ' sorts in the same order as the dates themselves. No match gives null era columns, and
        ' more than one matching era row would repeat every output row.
        pstrSQL = pstrSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' gm2 uses the reference month as given and gm3 the shifted dumdate. The two can name
        ' different eras when the two- or three-month shift crosses an era start.
        pstrSQL = pstrSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        pstrSQL = pstrSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & dumdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dumdate.ToString("yyyyMMdd") & "'"
        ' The mode gikbn1 is written into the SQL text as a number, so the database sees 0 = 0 or
        ' 1 = 1 and picks the branch. Mode 0 prints only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ within prefecture
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. Mode 1 prints every insurer of that prefecture whose master SEL is 1,
        ' though gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ still sets the month shift for all of them. Any other mode returns
        ' no rows, and a missing master row gives a null SEL, which excludes it.
        pstrSQL = pstrSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                    "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "" & _
                    "  and  (( " & gikbn1.ToString() & " = 0 " & _
                      " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
                        "  or  ( " & gikbn1.ToString() & " = 1 " & _
                      " and  " & _
                      " (select SEL from 保険者マスタ where " & _
                      " TCD = tb1.都道府県番号 " & _
                      " and  HCD = tb1.保険者番号)" & _
                      "  = 1))"
        ' A row prints only when the form-selection table holds Y022F = 1 for that year,
        ' prefecture and insurer. A missing selection row yields null, which fails the test, and
        ' the year is quoted as text here just as in the tb1 year test.
        pstrSQL = pstrSQL & "  and   (select Y022F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & _
                                                     " and  HCD = tb1.保険者番号)  = 1"
        ' Sorting by the full key hands rows to PrintExec grouped and ordered by year, prefecture
        ' and insurer.
        pstrSQL = pstrSQL & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"


        ' A trailing semicolon ends the statement; PrintExec receives the text with it included.
        pstrSQL &= ";"

        Try
            ' PrintExec runs the query for the report named by the first argument. Only a True
            ' result changes the return value, so a False result returns False without raising
            ' anything.
            If PrintExec("基022F4印", pstrSQL) = True Then
                基022F4印_Print = True
            End If
        Catch ex As Exception
            ' The report name is put directly in front of the message with no separator. The
            ' original exception is kept as InnerException, so its type and stack trace are not
            ' lost.
            Throw New Exception("基022F4印" & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "基022F4続印刷"
    ''' <summary>
    ''' Runs the same query as 基022F4印_Print against the N-suffixed tables, gated by Y022FN instead
    ''' of Y022F and printed under its own report name. The column list, month shift, status join
    ''' and mode filter must stay in step with the first function.
    ''' </summary>
    Public Function 基022F4続印_Print() As Boolean
        基022F4続印_Print = False

        '印刷処理
        Dim pstrSQL As String = ""
        ' The column list and aliases match the first function one for one, so both reports
        ' receive the same field names.
        pstrSQL = "select "
        pstrSQL = pstrSQL & " tb1.年度 as tb1_年度"
        pstrSQL = pstrSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        pstrSQL = pstrSQL & ",tb1.保険者番号 as tb1_保険者番号"
        pstrSQL = pstrSQL & ",tb1.省令8条 as tb1_省令8条"
        pstrSQL = pstrSQL & ",tb1.H091I as tb1_H091I"
        pstrSQL = pstrSQL & ",tb1.H092I as tb1_H092I"
        pstrSQL = pstrSQL & ",tb1.H093I as tb1_H093I"
        pstrSQL = pstrSQL & ",tb1.H094I as tb1_H094I"
        pstrSQL = pstrSQL & ",tb1.H095I as tb1_H095I"
        pstrSQL = pstrSQL & ",tb1.H096I as tb1_H096I"
        pstrSQL = pstrSQL & ",tb1.H097I as tb1_H097I"
        pstrSQL = pstrSQL & ",tb1.H098I as tb1_H098I"
        pstrSQL = pstrSQL & ",tb1.H099I as tb1_H099I"
        pstrSQL = pstrSQL & ",tb1.H100I as tb1_H100I"
        pstrSQL = pstrSQL & ",tb1.H09101 as tb1_H09101"
        pstrSQL = pstrSQL & ",tb1.H09102 as tb1_H09102"
        pstrSQL = pstrSQL & ",tb1.H09103 as tb1_H09103"
        pstrSQL = pstrSQL & ",tb1.H09104 as tb1_H09104"
        pstrSQL = pstrSQL & ",tb1.H09201 as tb1_H09201"
        pstrSQL = pstrSQL & ",tb1.H09202 as tb1_H09202"
        pstrSQL = pstrSQL & ",tb1.H09203 as tb1_H09203"
        pstrSQL = pstrSQL & ",tb1.H09204 as tb1_H09204"
        pstrSQL = pstrSQL & ",tb1.H09301 as tb1_H09301"
        pstrSQL = pstrSQL & ",tb1.H09302 as tb1_H09302"
        pstrSQL = pstrSQL & ",tb1.H09303 as tb1_H09303"
        pstrSQL = pstrSQL & ",tb1.H09304 as tb1_H09304"
        pstrSQL = pstrSQL & ",tb1.H09401 as tb1_H09401"
        pstrSQL = pstrSQL & ",tb1.H09402 as tb1_H09402"
        pstrSQL = pstrSQL & ",tb1.H09403 as tb1_H09403"
        pstrSQL = pstrSQL & ",tb1.H09404 as tb1_H09404"
        pstrSQL = pstrSQL & ",tb1.H09501 as tb1_H09501"
        pstrSQL = pstrSQL & ",tb1.H09502 as tb1_H09502"
        pstrSQL = pstrSQL & ",tb1.H09503 as tb1_H09503"
        pstrSQL = pstrSQL & ",tb1.H09504 as tb1_H09504"
        pstrSQL = pstrSQL & ",tb1.H09601 as tb1_H09601"
        pstrSQL = pstrSQL & ",tb1.H09602 as tb1_H09602"
        pstrSQL = pstrSQL & ",tb1.H09603 as tb1_H09603"
        pstrSQL = pstrSQL & ",tb1.H09604 as tb1_H09604"
        pstrSQL = pstrSQL & ",tb1.H09701 as tb1_H09701"
        pstrSQL = pstrSQL & ",tb1.H09702 as tb1_H09702"
        pstrSQL = pstrSQL & ",tb1.H09703 as tb1_H09703"
        pstrSQL = pstrSQL & ",tb1.H09704 as tb1_H09704"
        pstrSQL = pstrSQL & ",tb1.H09801 as tb1_H09801"
        pstrSQL = pstrSQL & ",tb1.H09802 as tb1_H09802"
        pstrSQL = pstrSQL & ",tb1.H09803 as tb1_H09803"
        pstrSQL = pstrSQL & ",tb1.H09804 as tb1_H09804"
        pstrSQL = pstrSQL & ",tb1.H09901 as tb1_H09901"
        pstrSQL = pstrSQL & ",tb1.H09902 as tb1_H09902"
        pstrSQL = pstrSQL & ",tb1.H09903 as tb1_H09903"
        pstrSQL = pstrSQL & ",tb1.H09904 as tb1_H09904"
        pstrSQL = pstrSQL & ",tb1.H10001 as tb1_H10001"
        pstrSQL = pstrSQL & ",tb1.H10002 as tb1_H10002"
        pstrSQL = pstrSQL & ",tb1.H10003 as tb1_H10003"
        pstrSQL = pstrSQL & ",tb1.H10004 as tb1_H10004"
        pstrSQL = pstrSQL & ",tb1.H01001 as tb1_H01001"
        pstrSQL = pstrSQL & ",tb1.H01002 as tb1_H01002"
        pstrSQL = pstrSQL & ",tb1.H01003 as tb1_H01003"
        pstrSQL = pstrSQL & ",tb1.H01004 as tb1_H01004"
        pstrSQL = pstrSQL & ",tb2.H112I as tb2_H112I"
        pstrSQL = pstrSQL & ",tb2.H115I as tb2_H115I"
        pstrSQL = pstrSQL & ",tb2.H118I as tb2_H118I"
        pstrSQL = pstrSQL & ",tb2.H131I as tb2_H131I"
        pstrSQL = pstrSQL & ",tb2.H132I as tb2_H132I"
        pstrSQL = pstrSQL & ",tb2.H152I as tb2_H152I"
        pstrSQL = pstrSQL & ",tb2.H133I as tb2_H133I"
        pstrSQL = pstrSQL & ",tb2.H134I as tb2_H134I"
        pstrSQL = pstrSQL & ",tb2.H136I as tb2_H136I"
        pstrSQL = pstrSQL & ",tb2.H137I as tb2_H137I"
        pstrSQL = pstrSQL & ",tb2.H139I as tb2_H139I"
        pstrSQL = pstrSQL & ",tb2.H140I as tb2_H140I"
        pstrSQL = pstrSQL & ",tb2.H158I as tb2_H158I"
        pstrSQL = pstrSQL & ",tb2.H138I as tb2_H138I"
        pstrSQL = pstrSQL & ",tb2.H135I as tb2_H135I"
        pstrSQL = pstrSQL & ",tb2.H155I as tb2_H155I"
        pstrSQL = pstrSQL & ",tb2.H11201 as tb2_H11201"
        pstrSQL = pstrSQL & ",tb2.H11202 as tb2_H11202"
        pstrSQL = pstrSQL & ",tb2.H11203 as tb2_H11203"
        pstrSQL = pstrSQL & ",tb2.H11204 as tb2_H11204"
        pstrSQL = pstrSQL & ",tb2.H11501 as tb2_H11501"
        pstrSQL = pstrSQL & ",tb2.H11502 as tb2_H11502"
        pstrSQL = pstrSQL & ",tb2.H11503 as tb2_H11503"
        pstrSQL = pstrSQL & ",tb2.H11504 as tb2_H11504"
        pstrSQL = pstrSQL & ",tb2.H11801 as tb2_H11801"
        pstrSQL = pstrSQL & ",tb2.H11802 as tb2_H11802"
        pstrSQL = pstrSQL & ",tb2.H11803 as tb2_H11803"
        pstrSQL = pstrSQL & ",tb2.H11804 as tb2_H11804"
        pstrSQL = pstrSQL & ",tb2.H13201 as tb2_H13201"
        pstrSQL = pstrSQL & ",tb2.H13202 as tb2_H13202"
        pstrSQL = pstrSQL & ",tb2.H13203 as tb2_H13203"
        pstrSQL = pstrSQL & ",tb2.H13204 as tb2_H13204"
        pstrSQL = pstrSQL & ",tb2.H15201 as tb2_H15201"
        pstrSQL = pstrSQL & ",tb2.H15202 as tb2_H15202"
        pstrSQL = pstrSQL & ",tb2.H15203 as tb2_H15203"
        pstrSQL = pstrSQL & ",tb2.H15204 as tb2_H15204"
        pstrSQL = pstrSQL & ",tb2.H13501 as tb2_H13501"
        pstrSQL = pstrSQL & ",tb2.H13502 as tb2_H13502"
        pstrSQL = pstrSQL & ",tb2.H13503 as tb2_H13503"
        pstrSQL = pstrSQL & ",tb2.H13504 as tb2_H13504"
        pstrSQL = pstrSQL & ",tb2.H15501 as tb2_H15501"
        pstrSQL = pstrSQL & ",tb2.H15502 as tb2_H15502"
        pstrSQL = pstrSQL & ",tb2.H15503 as tb2_H15503"
        pstrSQL = pstrSQL & ",tb2.H15504 as tb2_H15504"
        pstrSQL = pstrSQL & ",tb2.H13801 as tb2_H13801"
        pstrSQL = pstrSQL & ",tb2.H13802 as tb2_H13802"
        pstrSQL = pstrSQL & ",tb2.H13803 as tb2_H13803"
        pstrSQL = pstrSQL & ",tb2.H13804 as tb2_H13804"
        pstrSQL = pstrSQL & ",tb2.H15801 as tb2_H15801"
        pstrSQL = pstrSQL & ",tb2.H15802 as tb2_H15802"
        pstrSQL = pstrSQL & ",tb2.H15803 as tb2_H15803"
        pstrSQL = pstrSQL & ",tb2.H15804 as tb2_H15804"
        pstrSQL = pstrSQL & ",tb2.H13101 as tb2_H13101"
        pstrSQL = pstrSQL & ",tb2.H13102 as tb2_H13102"
        pstrSQL = pstrSQL & ",tb2.H13103 as tb2_H13103"
        pstrSQL = pstrSQL & ",tb2.H13104 as tb2_H13104"
        pstrSQL = pstrSQL & ",tb2.H13301 as tb2_H13301"
        pstrSQL = pstrSQL & ",tb2.H13302 as tb2_H13302"
        pstrSQL = pstrSQL & ",tb2.H13303 as tb2_H13303"
        pstrSQL = pstrSQL & ",tb2.H13304 as tb2_H13304"
        pstrSQL = pstrSQL & ",tb2.H13401 as tb2_H13401"
        pstrSQL = pstrSQL & ",tb2.H13402 as tb2_H13402"
        pstrSQL = pstrSQL & ",tb2.H13403 as tb2_H13403"
        pstrSQL = pstrSQL & ",tb2.H13404 as tb2_H13404"
        pstrSQL = pstrSQL & ",tb2.H13601 as tb2_H13601"
        pstrSQL = pstrSQL & ",tb2.H13602 as tb2_H13602"
        pstrSQL = pstrSQL & ",tb2.H13603 as tb2_H13603"
        pstrSQL = pstrSQL & ",tb2.H13604 as tb2_H13604"
        pstrSQL = pstrSQL & ",tb2.H13701 as tb2_H13701"
        pstrSQL = pstrSQL & ",tb2.H13702 as tb2_H13702"
        pstrSQL = pstrSQL & ",tb2.H13703 as tb2_H13703"
        pstrSQL = pstrSQL & ",tb2.H13704 as tb2_H13704"
        pstrSQL = pstrSQL & ",tb2.H13901 as tb2_H13901"
        pstrSQL = pstrSQL & ",tb2.H13902 as tb2_H13902"
        pstrSQL = pstrSQL & ",tb2.H13903 as tb2_H13903"
        pstrSQL = pstrSQL & ",tb2.H13904 as tb2_H13904"
        pstrSQL = pstrSQL & ",tb2.H14001 as tb2_H14001"
        pstrSQL = pstrSQL & ",tb2.H14002 as tb2_H14002"
        pstrSQL = pstrSQL & ",tb2.H14003 as tb2_H14003"
        pstrSQL = pstrSQL & ",tb2.H14004 as tb2_H14004"
        pstrSQL = pstrSQL & ",tb3.H172I as tb3_H172I"
        pstrSQL = pstrSQL & ",tb3.H192I as tb3_H192I"
        pstrSQL = pstrSQL & ",tb3.H175I as tb3_H175I"
        pstrSQL = pstrSQL & ",tb3.H178I as tb3_H178I"
        pstrSQL = pstrSQL & ",tb3.H195I as tb3_H195I"
        pstrSQL = pstrSQL & ",tb3.H198I as tb3_H198I"
        pstrSQL = pstrSQL & ",tb3.H17201 as tb3_H17201"
        pstrSQL = pstrSQL & ",tb3.H17202 as tb3_H17202"
        pstrSQL = pstrSQL & ",tb3.H17203 as tb3_H17203"
        pstrSQL = pstrSQL & ",tb3.H17204 as tb3_H17204"
        pstrSQL = pstrSQL & ",tb3.H19201 as tb3_H19201"
        pstrSQL = pstrSQL & ",tb3.H19202 as tb3_H19202"
        pstrSQL = pstrSQL & ",tb3.H19203 as tb3_H19203"
        pstrSQL = pstrSQL & ",tb3.H19204 as tb3_H19204"
        pstrSQL = pstrSQL & ",tb3.H17501 as tb3_H17501"
        pstrSQL = pstrSQL & ",tb3.H17502 as tb3_H17502"
        pstrSQL = pstrSQL & ",tb3.H17503 as tb3_H17503"
        pstrSQL = pstrSQL & ",tb3.H17504 as tb3_H17504"
        pstrSQL = pstrSQL & ",tb3.H17801 as tb3_H17801"
        pstrSQL = pstrSQL & ",tb3.H17802 as tb3_H17802"
        pstrSQL = pstrSQL & ",tb3.H17803 as tb3_H17803"
        pstrSQL = pstrSQL & ",tb3.H17804 as tb3_H17804"
        pstrSQL = pstrSQL & ",tb3.H19501 as tb3_H19501"
        pstrSQL = pstrSQL & ",tb3.H19502 as tb3_H19502"
        pstrSQL = pstrSQL & ",tb3.H19503 as tb3_H19503"
        pstrSQL = pstrSQL & ",tb3.H19504 as tb3_H19504"
        pstrSQL = pstrSQL & ",tb3.H19801 as tb3_H19801"
        pstrSQL = pstrSQL & ",tb3.H19802 as tb3_H19802"
        pstrSQL = pstrSQL & ",tb3.H19803 as tb3_H19803"
        pstrSQL = pstrSQL & ",tb3.H19804 as tb3_H19804"
        pstrSQL = pstrSQL & ", hm1.TNM as hm1_TNM"
        pstrSQL = pstrSQL & ", hm1.HNM as hm1_HNM"
        pstrSQL = pstrSQL & ", tm1.TNM as tm1_TNM"
        pstrSQL = pstrSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        pstrSQL = pstrSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        pstrSQL = pstrSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        pstrSQL = pstrSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        pstrSQL = pstrSQL & ", gm1.GENGO as gm1_GENGO"
        pstrSQL = pstrSQL & ", gm1.SDATE as gm1_SDATE"
        pstrSQL = pstrSQL & ", gm2.GENGO as gm2_GENGO"
        pstrSQL = pstrSQL & ", gm2.SDATE as gm2_SDATE"
        pstrSQL = pstrSQL & ", gm3.GENGO as gm3_GENGO"
        pstrSQL = pstrSQL & ", gm3.SDATE as gm3_SDATE"
        '年月取得
        Dim dumdate As Date '月をラップする変数
        ' This is the same three-or-two-month rule as in the first function. A change here must be
        ' mirrored there, since both forms show stuki and the gm3 era derived from it.
        dumdate = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        pstrSQL = pstrSQL & ",'" & dumdate & "' as stuki"
        ' The three N-suffixed tables replace the base tables. The join keys and inner-join
        ' behaviour are unchanged, so a key must exist in all three N tables to print.
        pstrSQL = pstrSQL & " from 様式22HF4N as tb1"
        pstrSQL = pstrSQL & " inner join 様式22HF42N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        pstrSQL = pstrSQL & " inner join 様式22HF43N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        pstrSQL = pstrSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        pstrSQL = pstrSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The status subquery and its DIV='K' condition are shared with the first function. Both
        ' forms therefore show the same print flag and check time for a given insurer.
        pstrSQL = pstrSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        pstrSQL = pstrSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        pstrSQL = pstrSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        pstrSQL = pstrSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & dumdate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & dumdate.ToString("yyyyMMdd") & "'"
        ' The mode filter is identical to the first function: 0 selects the single configured
        ' insurer, and 1 selects every SEL = 1 insurer of the prefecture.
        pstrSQL = pstrSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" & _
                    "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "" & _
                    "  and  (( " & gikbn1.ToString() & " = 0 " & _
                      " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
                        "  or  ( " & gikbn1.ToString() & " = 1 " & _
                      " and  " & _
                      " (select SEL from 保険者マスタ where " & _
                      " TCD = tb1.都道府県番号 " & _
                      " and  HCD = tb1.保険者番号)" & _
                      "  = 1))"
        ' Besides the tables and the report name, this is the only filter that differs from the
        ' first function: Y022FN must be 1 for the insurer to appear on this form.
        pstrSQL = pstrSQL & "  and   (select Y022FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & _
                                                     " and  HCD = tb1.保険者番号)  = 1"
        pstrSQL = pstrSQL & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"


        pstrSQL &= ";"

        Try
            ' Passes this form's own report name to PrintExec; the query reaching it has the same
            ' shape and field names as in the first function.
            If PrintExec("基022F4続印", pstrSQL) = True Then
                基022F4続印_Print = True
            End If
        Catch ex As Exception
            ' Prefixes this form's report name, so a caller can tell which of the two forms
            ' failed.
            Throw New Exception("基022F4続印" & ex.Message, ex)
        End Try

    End Function
#End Region

End Class
