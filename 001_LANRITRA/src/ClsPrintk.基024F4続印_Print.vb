' Builds the SQL for two printed forms and hands each query to PrintExec under the form's name.
' Each function appends select columns, joins and filter conditions to one string, then reports
' success only when PrintExec returns True. Both functions read the same shared values: gﾈﾝﾄﾞ,
' gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1. These must be set before either function is
' called, because they are written straight into the SQL text. The two queries share the same
' master, status and era joins, and differ in the form tables and in the selection flag they test.
Imports Microsoft.Reporting.WebForms
Imports System.Drawing.Printing
Imports System.Web.UI
Imports System.Web.HttpContext

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns False when PrintExec reports failure and True when it succeeds. Any exception is
    ''' rethrown with the form name in front of its message, so callers must handle both outcomes.
    ''' </summary>
    Public Function 基024F4続印_Print() As Boolean

        基024F4続印_Print = False

        ' The whole statement is built by appending to this one string, so the order of the
        ' appends is the order of the clauses in the SQL.
        Dim strSQL As String
        strSQL = ""

        'SQL作成
        strSQL = "select "
        ' The tb1_, tb2_ and tb3_ aliases keep columns from the three form tables apart in the
        ' result set. A column renamed here must also be renamed wherever the report reads it.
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
        strSQL &= ",tb1.H211I as tb1_H211I"
        strSQL &= ",tb1.H212I as tb1_H212I"
        strSQL &= ",tb1.H213I as tb1_H213I"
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
        strSQL &= ",tb1.H21301 as tb1_H21301"
        strSQL &= ",tb1.H21302 as tb1_H21302"
        strSQL &= ",tb1.H21303 as tb1_H21303"
        strSQL &= ",tb1.H21304 as tb1_H21304"
        strSQL &= ",tb1.H21201 as tb1_H21201"
        strSQL &= ",tb1.H21202 as tb1_H21202"
        strSQL &= ",tb1.H21203 as tb1_H21203"
        strSQL &= ",tb1.H21204 as tb1_H21204"
        strSQL &= ",tb1.H21101 as tb1_H21101"
        strSQL &= ",tb1.H21102 as tb1_H21102"
        strSQL &= ",tb1.H21103 as tb1_H21103"
        strSQL &= ",tb1.H21104 as tb1_H21104"
        ' Columns from the second form table, which the inner join below ties to the same year,
        ' prefecture and insurer row as tb1.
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
        strSQL &= ",tb2.H221I as tb2_H221I"
        strSQL &= ",tb2.H222I as tb2_H222I"
        strSQL &= ",tb2.H223I as tb2_H223I"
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
        strSQL &= ",tb2.H22101 as tb2_H22101"
        strSQL &= ",tb2.H22102 as tb2_H22102"
        strSQL &= ",tb2.H22103 as tb2_H22103"
        strSQL &= ",tb2.H22104 as tb2_H22104"
        strSQL &= ",tb2.H22201 as tb2_H22201"
        strSQL &= ",tb2.H22202 as tb2_H22202"
        strSQL &= ",tb2.H22203 as tb2_H22203"
        strSQL &= ",tb2.H22204 as tb2_H22204"
        strSQL &= ",tb2.H22301 as tb2_H22301"
        strSQL &= ",tb2.H22302 as tb2_H22302"
        strSQL &= ",tb2.H22303 as tb2_H22303"
        strSQL &= ",tb2.H22304 as tb2_H22304"
        ' Columns from the third form table, which is matched on the same three keys as tb2.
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
        ' Names come from left joins, so when no master row matches, these columns are null rather
        ' than dropping the form row.
        strSQL &= ", hm1.TNM as hm1_TNM"
        strSQL &= ", hm1.HNM as hm1_HNM"
        strSQL &= ", tm1.TNM as tm1_TNM"
        ' Prints the old insurer code when one is set (oldhcd > 0) and the current code otherwise.
        ' FM000 pads the number to three digits without a leading space, so 7 becomes 007 and 123
        ' stays 123.
        strSQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' Print flag and check timestamp from the status subquery. The time is formatted as
        ' HH24:MI:SS text before it reaches the report.
        strSQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and start date for three reference dates: the fiscal year (gm1), the year-month
        ' (gm2) and stuki (gm3).
        strSQL &= ", gm1.GENGO as gm1_GENGO"
        strSQL &= ", gm1.SDATE as gm1_SDATE"
        strSQL &= ", gm2.GENGO as gm2_GENGO"
        strSQL &= ", gm2.SDATE as gm2_SDATE"
        strSQL &= ", gm3.GENGO as gm3_GENGO"
        strSQL &= ", gm3.SDATE as gm3_SDATE"
        Dim stuki As Date
        ' VB's And binds tighter than Or, so the test reads (1 to 299) or 0 or 999. Those insurer
        ' numbers move stuki back three months from gﾈﾝｹﾞﾂ, and every other number moves it back
        ' two. For example, a June year-month gives March for insurer 150 and April for insurer
        ' 300.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki goes into the select list as a quoted literal using the default Date-to-string
        ' conversion, not the yyyyMMdd form used in the era joins. Every row therefore carries the
        ' same value.
        strSQL &= ",'" & stuki & "'" & " as stuki"

        ' The inner joins mean an insurer appears only when all three form tables have a row for
        ' the same year, prefecture and insurer.
        strSQL &= " from 様式24HF04N as tb1"
        strSQL &= " inner join 様式24HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL &= " inner join 様式24HF043N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' Insurer and prefecture masters are left-joined, so a missing master entry leaves the
        ' name columns null.
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column removes duplicate status rows, and only rows with DIV
        ' 'K' are matched. If an insurer still has several distinct status rows, its form row is
        ' returned once for each of them.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each era join takes the GENGO row whose SDATE to EDATE range contains the date written
        ' as yyyyMMdd. With no covering row the era columns are null, and with overlapping rows
        ' the result is duplicated.
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' Uses the same stuki value as the select list, so the printed period and its era are
        ' taken from one date.
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"


        ' gikbn1 is written into the SQL as a literal. With 0, only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is
        ' selected; with 1, every insurer whose SEL in the master is 1; with any other value, no
        ' rows. In every case the insurer's Y024FN flag in 基様式選択表 for the year must also be 1.
        ' Both lookups are scalar subqueries, so they expect at most one master or selection row
        ' per insurer.
        strSQL &= "  where" &
                          " tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" &
                  "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "" &
                  "   and   ((" & " " & gikbn1.ToString & " = 0" &
                  "   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" &
                  "  or " &
                  " (" & " " & gikbn1.ToString & " = 1" &
                  "   and    " &
                  "(select SEL from 保険者マスタ where " &
                  " TCD = tb1.都道府県番号" &
                  "   and   HCD = tb1.保険者番号) " &
                  " = 1))" &
                  "   and    (select Y024FN from 基様式選択表 where " &
                  " NENDO =  '" & gﾈﾝﾄﾞ & "' " &
                  " and   TCD = tb1.都道府県番号" &
                  "   and   HCD = tb1.保険者番号) " &
                  " = 1" &
                  "   and   tb1.年度 = tb3.年度" &
                  "   and   tb1.都道府県番号 = tb3.都道府県番号" &
                  "   and   tb1.保険者番号 = tb3.保険者番号"
        ' Year and prefecture are fixed by the WHERE clause, so sorting by insurer number alone
        ' gives a stable page order.
        strSQL &= " ORDER BY tb1.保険者番号 "
        strSQL &= ";"

        ' PrintExec receives the form name together with the query; its boolean result decides
        ' this function's return value.
        Try
            ''実行
            If PrintExec("基024F4続印", strSQL) = True Then
            Else
                ' Leaves the function with the False set at its start, and no exception is raised
                ' for this failure.
                Exit Function
            End If

            基024F4続印_Print = True

        Catch ex As Exception
            ' The form name is joined directly to the original message with no separator, and the
            ' original exception is kept as the inner exception.
            Throw New Exception("基024F4続印" & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Same flow as the previous function, but it reads a single form table and is selected by the
    ''' Y025F flag. It returns False when PrintExec fails and throws with the form name prefixed
    ''' when an exception occurs.
    ''' </summary>
    Public Function 基025F1印_Print() As Boolean

        基025F1印_Print = False

        Dim strSQL As String
        strSQL = ""

        'SQL作成
        strSQL = "select "
        ' Key columns first, then the form fields; the report reads them by their tb1_ aliases.
        strSQL &= " tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"


        ' All data columns come from 様式24HF1 alone, so there is no row matching between form
        ' tables here.
        strSQL &= ",tb1.A041 as tb1_A041"
        strSQL &= ",tb1.A042 as tb1_A042"
        strSQL &= ",tb1.A044 as tb1_A044"
        strSQL &= ",tb1.A045 as tb1_A045"
        strSQL &= ",tb1.A047 as tb1_A047"
        strSQL &= ",tb1.A048 as tb1_A048"
        strSQL &= ",tb1.A049 as tb1_A049"
        strSQL &= ",tb1.A050 as tb1_A050"
        strSQL &= ",tb1.A03101 as tb1_A03101"
        strSQL &= ",tb1.A03102 as tb1_A03102"
        strSQL &= ",tb1.A03103 as tb1_A03103"
        strSQL &= ",tb1.A03104 as tb1_A03104"
        strSQL &= ",tb1.A03201 as tb1_A03201"
        strSQL &= ",tb1.A03202 as tb1_A03202"
        strSQL &= ",tb1.A03203 as tb1_A03203"
        strSQL &= ",tb1.A03204 as tb1_A03204"
        strSQL &= ",tb1.A03401 as tb1_A03401"
        strSQL &= ",tb1.A03402 as tb1_A03402"
        strSQL &= ",tb1.A03403 as tb1_A03403"
        strSQL &= ",tb1.A03404 as tb1_A03404"
        strSQL &= ",tb1.A03501 as tb1_A03501"
        strSQL &= ",tb1.A03502 as tb1_A03502"
        strSQL &= ",tb1.A03503 as tb1_A03503"
        strSQL &= ",tb1.A03504 as tb1_A03504"
        strSQL &= ",tb1.A01001 as tb1_A01001"
        strSQL &= ",tb1.A01002 as tb1_A01002"
        strSQL &= ",tb1.A01003 as tb1_A01003"
        strSQL &= ",tb1.A01004 as tb1_A01004"
        strSQL &= ",tb1.A01301 as tb1_A01301"
        strSQL &= ",tb1.A01302 as tb1_A01302"
        strSQL &= ",tb1.A01303 as tb1_A01303"
        strSQL &= ",tb1.A01304 as tb1_A01304"
        strSQL &= ",tb1.A01601 as tb1_A01601"
        strSQL &= ",tb1.A01602 as tb1_A01602"
        strSQL &= ",tb1.A01603 as tb1_A01603"
        strSQL &= ",tb1.A01604 as tb1_A01604"
        strSQL &= ",tb1.A03701 as tb1_A03701"
        strSQL &= ",tb1.A03702 as tb1_A03702"
        strSQL &= ",tb1.A03703 as tb1_A03703"
        strSQL &= ",tb1.A03704 as tb1_A03704"
        strSQL &= ",tb1.A03801 as tb1_A03801"
        strSQL &= ",tb1.A03802 as tb1_A03802"
        strSQL &= ",tb1.A03803 as tb1_A03803"
        strSQL &= ",tb1.A03804 as tb1_A03804"
        strSQL &= ",tb1.A03901 as tb1_A03901"
        strSQL &= ",tb1.A03902 as tb1_A03902"
        strSQL &= ",tb1.A03903 as tb1_A03903"
        strSQL &= ",tb1.A03904 as tb1_A03904"
        strSQL &= ",tb1.A04001 as tb1_A04001"
        strSQL &= ",tb1.A04002 as tb1_A04002"
        strSQL &= ",tb1.A04003 as tb1_A04003"
        strSQL &= ",tb1.A04004 as tb1_A04004"
        strSQL &= ",tb1.A01901 as tb1_A01901"
        strSQL &= ",tb1.A01902 as tb1_A01902"
        strSQL &= ",tb1.A01903 as tb1_A01903"
        strSQL &= ",tb1.A01904 as tb1_A01904"

        ' This tail of the select list matches the previous query column for column. A report laid
        ' out for either query sees the same master, status and era aliases.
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
        Dim stuki As Date
        ' Same stuki rule as above: insurers 1 to 299, 0 and 999 go three months back from gﾈﾝｹﾞﾂ,
        ' and all others go two.
        stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL &= ",'" & stuki & "'" & " as stuki"

        ' The form table is the driving table, and every other join is a left join. An insurer is
        ' printed whenever it passes the WHERE filter, even without master, status or era rows.
        strSQL &= " from 様式24HF1 as tb1"
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Duplicate status rows are collapsed by the GROUP BY; several distinct DIV 'K' rows for
        ' one insurer still repeat that insurer's row.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"


        ' Same selection rules as the previous query: gikbn1 0 selects one insurer, 1 selects the
        ' insurers flagged by SEL, and any other value selects none. Here the per-year flag
        ' checked is Y025F, and it must equal 1.
        strSQL &= "  where" &
                          " tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" &
                  "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "" &
                  "  and  ((" & " " & gikbn1.ToString & " = 0" &
                  "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" &
                  "  or " &
                  " (" & " " & gikbn1.ToString & " = 1" &
                  "  and   " &
                  "(select SEL from 保険者マスタ where " &
                  " TCD = tb1.都道府県番号" &
                  "  and  HCD = tb1.保険者番号) " &
                  " = 1))" &
                  "  and   (select Y025F from 基様式選択表 where " &
                  " NENDO =  '" & gﾈﾝﾄﾞ & "'" &
                  " and  TCD = tb1.都道府県番号" &
                  "  and  HCD = tb1.保険者番号) " &
                  " = 1"
        ' Year and prefecture are fixed by the filter, so in practice this orders by insurer
        ' number, just as the previous query does.
        strSQL &= " ORDER BY " & " tb1.年度 ASC" & ",tb1.都道府県番号 ASC" & ",tb1.保険者番号 ASC"
        strSQL &= ";"

        Try
            ''実行
            If PrintExec("基025F1印", strSQL) = True Then
            Else
                ' On a PrintExec failure the function returns the initial False.
                Exit Function
            End If

            基025F1印_Print = True


        Catch ex As Exception
            ' The exception is rethrown with this form's name prefixed, so the caller can tell
            ' which of the two forms failed.
            Throw New Exception("基025F1印" & ex.Message, ex)
        End Try

    End Function

End Class
