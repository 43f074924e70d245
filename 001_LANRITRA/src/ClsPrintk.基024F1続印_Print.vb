' Two report printers on the partial page class each build one SELECT statement as text and pass
' it, with a report name, to PrintExec; each returns True only when PrintExec returns True. The
' first reads three tables that share the year, prefecture and insurer key, joined with inner
' joins. The second reads one table. Both add the insurer master, the prefecture master, a status
' subquery and three GENGO lookups through left joins. Both read shared state (gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ,
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gikbn1), which must be set before either is called, and they
' splice those values straight into the SQL text.
Imports System.Web.UI

Partial Public Class ClsPrintk
    Inherits Page

#Region "＜帳票 印刷部品＞"

#Region "基024F1続印"
    ''' <summary>
    ''' Builds the query for report 基024F1続印 and prints it through PrintExec. It returns False when
    ''' PrintExec does not report success, and rethrows any exception with the report name prefixed
    ''' to the message.
    ''' </summary>
    Public Function 基024F1続印_Print() As Boolean

        ' Stays False unless the PrintExec call below returns True, so a failed print that raises
        ' no exception still reports False to the caller.
        Dim rtn As Boolean = False
        Dim SQL As String = ""

        '----- SQL ------------------------------------
        SQL = "select "
        ' Each selected column is aliased with its table alias as a prefix (tb1_, tb2_, tb3_, hm1_
        ' and so on). This keeps every result column name distinct and makes each one show which
        ' joined table it came from.
        SQL += " tb1.年度 as tb1_年度"
        SQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL += ",tb1.保険者番号 as tb1_保険者番号"
        SQL += ",tb1.省令8条 as tb1_省令8条"
        SQL += ",tb1.H011I as tb1_H011I"
        SQL += ",tb1.H012I as tb1_H012I"
        SQL += ",tb1.H013I as tb1_H013I"
        SQL += ",tb1.H014I as tb1_H014I"
        SQL += ",tb1.H015I as tb1_H015I"
        SQL += ",tb1.H016I as tb1_H016I"
        SQL += ",tb1.H017I as tb1_H017I"
        SQL += ",tb1.H018I as tb1_H018I"
        SQL += ",tb1.H019I as tb1_H019I"
        SQL += ",tb1.H020I as tb1_H020I"
        SQL += ",tb1.H022I as tb1_H022I"
        SQL += ",tb1.H02201 as tb1_H02201"
        SQL += ",tb1.H02202 as tb1_H02202"
        SQL += ",tb1.H02203 as tb1_H02203"
        SQL += ",tb1.H02204 as tb1_H02204"
        SQL += ",tb1.H04101 as tb1_H04101"
        SQL += ",tb1.H04102 as tb1_H04102"
        SQL += ",tb1.H04103 as tb1_H04103"
        SQL += ",tb1.H04104 as tb1_H04104"
        SQL += ",tb1.H01101 as tb1_H01101"
        SQL += ",tb1.H01102 as tb1_H01102"
        SQL += ",tb1.H01103 as tb1_H01103"
        SQL += ",tb1.H01104 as tb1_H01104"
        SQL += ",tb1.H01201 as tb1_H01201"
        SQL += ",tb1.H01202 as tb1_H01202"
        SQL += ",tb1.H01203 as tb1_H01203"
        SQL += ",tb1.H01204 as tb1_H01204"
        SQL += ",tb1.H01301 as tb1_H01301"
        SQL += ",tb1.H01302 as tb1_H01302"
        SQL += ",tb1.H01303 as tb1_H01303"
        SQL += ",tb1.H01304 as tb1_H01304"
        SQL += ",tb1.H01401 as tb1_H01401"
        SQL += ",tb1.H01402 as tb1_H01402"
        SQL += ",tb1.H01403 as tb1_H01403"
        SQL += ",tb1.H01404 as tb1_H01404"
        SQL += ",tb1.H01501 as tb1_H01501"
        SQL += ",tb1.H01502 as tb1_H01502"
        SQL += ",tb1.H01503 as tb1_H01503"
        SQL += ",tb1.H01504 as tb1_H01504"
        SQL += ",tb1.H01601 as tb1_H01601"
        SQL += ",tb1.H01602 as tb1_H01602"
        SQL += ",tb1.H01603 as tb1_H01603"
        SQL += ",tb1.H01604 as tb1_H01604"
        SQL += ",tb1.H01701 as tb1_H01701"
        SQL += ",tb1.H01702 as tb1_H01702"
        SQL += ",tb1.H01703 as tb1_H01703"
        SQL += ",tb1.H01704 as tb1_H01704"
        SQL += ",tb1.H01801 as tb1_H01801"
        SQL += ",tb1.H01802 as tb1_H01802"
        SQL += ",tb1.H01803 as tb1_H01803"
        SQL += ",tb1.H01804 as tb1_H01804"
        SQL += ",tb1.H01901 as tb1_H01901"
        SQL += ",tb1.H01902 as tb1_H01902"
        SQL += ",tb1.H01903 as tb1_H01903"
        SQL += ",tb1.H01904 as tb1_H01904"
        SQL += ",tb1.H02001 as tb1_H02001"
        SQL += ",tb1.H02002 as tb1_H02002"
        SQL += ",tb1.H02003 as tb1_H02003"
        SQL += ",tb1.H02004 as tb1_H02004"
        SQL += ",tb1.H01001 as tb1_H01001"
        SQL += ",tb1.H01002 as tb1_H01002"
        SQL += ",tb1.H01003 as tb1_H01003"
        SQL += ",tb1.H01004 as tb1_H01004"

        ' Columns from the second year/prefecture/insurer table follow; tb2 is joined on all three
        ' key columns further down.
        SQL += ",tb2.H024I as tb2_H024I"
        SQL += ",tb2.H023I as tb2_H023I"
        SQL += ",tb2.H025I as tb2_H025I"
        SQL += ",tb2.H026I as tb2_H026I"
        SQL += ",tb2.H053I as tb2_H053I"
        SQL += ",tb2.H063I as tb2_H063I"
        SQL += ",tb2.H064I as tb2_H064I"
        SQL += ",tb2.H054I as tb2_H054I"
        SQL += ",tb2.H055I as tb2_H055I"
        SQL += ",tb2.H065I as tb2_H065I"
        SQL += ",tb2.H066I as tb2_H066I"
        SQL += ",tb2.H056I as tb2_H056I"
        SQL += ",tb2.H057I as tb2_H057I"
        SQL += ",tb2.H058I as tb2_H058I"
        SQL += ",tb2.H059I as tb2_H059I"
        SQL += ",tb2.H060I as tb2_H060I"
        SQL += ",tb2.H02301 as tb2_H02301"
        SQL += ",tb2.H02302 as tb2_H02302"
        SQL += ",tb2.H02303 as tb2_H02303"
        SQL += ",tb2.H02304 as tb2_H02304"
        SQL += ",tb2.H02401 as tb2_H02401"
        SQL += ",tb2.H02402 as tb2_H02402"
        SQL += ",tb2.H02403 as tb2_H02403"
        SQL += ",tb2.H02404 as tb2_H02404"
        SQL += ",tb2.H02501 as tb2_H02501"
        SQL += ",tb2.H02502 as tb2_H02502"
        SQL += ",tb2.H02503 as tb2_H02503"
        SQL += ",tb2.H02504 as tb2_H02504"
        SQL += ",tb2.H02601 as tb2_H02601"
        SQL += ",tb2.H02602 as tb2_H02602"
        SQL += ",tb2.H02603 as tb2_H02603"
        SQL += ",tb2.H02604 as tb2_H02604"
        SQL += ",tb2.H05301 as tb2_H05301"
        SQL += ",tb2.H05302 as tb2_H05302"
        SQL += ",tb2.H05303 as tb2_H05303"
        SQL += ",tb2.H05304 as tb2_H05304"
        SQL += ",tb2.H06301 as tb2_H06301"
        SQL += ",tb2.H06302 as tb2_H06302"
        SQL += ",tb2.H06303 as tb2_H06303"
        SQL += ",tb2.H06304 as tb2_H06304"
        SQL += ",tb2.H05401 as tb2_H05401"
        SQL += ",tb2.H05402 as tb2_H05402"
        SQL += ",tb2.H05403 as tb2_H05403"
        SQL += ",tb2.H05404 as tb2_H05404"
        SQL += ",tb2.H06401 as tb2_H06401"
        SQL += ",tb2.H06402 as tb2_H06402"
        SQL += ",tb2.H06403 as tb2_H06403"
        SQL += ",tb2.H06404 as tb2_H06404"
        SQL += ",tb2.H05501 as tb2_H05501"
        SQL += ",tb2.H05502 as tb2_H05502"
        SQL += ",tb2.H05503 as tb2_H05503"
        SQL += ",tb2.H05504 as tb2_H05504"
        SQL += ",tb2.H06501 as tb2_H06501"
        SQL += ",tb2.H06502 as tb2_H06502"
        SQL += ",tb2.H06503 as tb2_H06503"
        SQL += ",tb2.H06504 as tb2_H06504"
        SQL += ",tb2.H05601 as tb2_H05601"
        SQL += ",tb2.H05602 as tb2_H05602"
        SQL += ",tb2.H05603 as tb2_H05603"
        SQL += ",tb2.H05604 as tb2_H05604"
        SQL += ",tb2.H06601 as tb2_H06601"
        SQL += ",tb2.H06602 as tb2_H06602"
        SQL += ",tb2.H06603 as tb2_H06603"
        SQL += ",tb2.H06604 as tb2_H06604"
        SQL += ",tb2.H05701 as tb2_H05701"
        SQL += ",tb2.H05702 as tb2_H05702"
        SQL += ",tb2.H05703 as tb2_H05703"
        SQL += ",tb2.H05704 as tb2_H05704"
        SQL += ",tb2.H05801 as tb2_H05801"
        SQL += ",tb2.H05802 as tb2_H05802"
        SQL += ",tb2.H05803 as tb2_H05803"
        SQL += ",tb2.H05804 as tb2_H05804"
        SQL += ",tb2.H05901 as tb2_H05901"
        SQL += ",tb2.H05902 as tb2_H05902"
        SQL += ",tb2.H05903 as tb2_H05903"
        SQL += ",tb2.H05904 as tb2_H05904"
        SQL += ",tb2.H06001 as tb2_H06001"
        SQL += ",tb2.H06002 as tb2_H06002"
        SQL += ",tb2.H06003 as tb2_H06003"
        SQL += ",tb2.H06004 as tb2_H06004"


        ' Columns from the third keyed table follow; tb3 is also inner-joined on year, prefecture
        ' and insurer number.
        SQL += ",tb3.H093I as tb3_H093I"
        SQL += ",tb3.H094I as tb3_H094I"
        SQL += ",tb3.H095I as tb3_H095I"
        SQL += ",tb3.H096I as tb3_H096I"
        SQL += ",tb3.H113I as tb3_H113I"
        SQL += ",tb3.H114I as tb3_H114I"
        SQL += ",tb3.H115I as tb3_H115I"
        SQL += ",tb3.H116I as tb3_H116I"
        SQL += ",tb3.H037I as tb3_H037I"
        SQL += ",tb3.H038I as tb3_H038I"
        SQL += ",tb3.H039I as tb3_H039I"
        SQL += ",tb3.H040I as tb3_H040I"
        SQL += ",tb3.H077I as tb3_H077I"
        SQL += ",tb3.H078I as tb3_H078I"
        SQL += ",tb3.H079I as tb3_H079I"
        SQL += ",tb3.H080I as tb3_H080I"
        SQL += ",tb3.H09301 as tb3_H09301"
        SQL += ",tb3.H09302 as tb3_H09302"
        SQL += ",tb3.H09303 as tb3_H09303"
        SQL += ",tb3.H09304 as tb3_H09304"
        SQL += ",tb3.H11301 as tb3_H11301"
        SQL += ",tb3.H11302 as tb3_H11302"
        SQL += ",tb3.H11303 as tb3_H11303"
        SQL += ",tb3.H11304 as tb3_H11304"
        SQL += ",tb3.H09401 as tb3_H09401"
        SQL += ",tb3.H09402 as tb3_H09402"
        SQL += ",tb3.H09403 as tb3_H09403"
        SQL += ",tb3.H09404 as tb3_H09404"
        SQL += ",tb3.H11401 as tb3_H11401"
        SQL += ",tb3.H11402 as tb3_H11402"
        SQL += ",tb3.H11403 as tb3_H11403"
        SQL += ",tb3.H11404 as tb3_H11404"
        SQL += ",tb3.H09501 as tb3_H09501"
        SQL += ",tb3.H09502 as tb3_H09502"
        SQL += ",tb3.H09503 as tb3_H09503"
        SQL += ",tb3.H09504 as tb3_H09504"
        SQL += ",tb3.H11501 as tb3_H11501"
        SQL += ",tb3.H11502 as tb3_H11502"
        SQL += ",tb3.H11503 as tb3_H11503"
        SQL += ",tb3.H11504 as tb3_H11504"
        SQL += ",tb3.H09601 as tb3_H09601"
        SQL += ",tb3.H09602 as tb3_H09602"
        SQL += ",tb3.H09603 as tb3_H09603"
        SQL += ",tb3.H09604 as tb3_H09604"
        SQL += ",tb3.H11601 as tb3_H11601"
        SQL += ",tb3.H11602 as tb3_H11602"
        SQL += ",tb3.H11603 as tb3_H11603"
        SQL += ",tb3.H11604 as tb3_H11604"
        SQL += ",tb3.H03701 as tb3_H03701"
        SQL += ",tb3.H03702 as tb3_H03702"
        SQL += ",tb3.H03703 as tb3_H03703"
        SQL += ",tb3.H03704 as tb3_H03704"
        SQL += ",tb3.H03801 as tb3_H03801"
        SQL += ",tb3.H03802 as tb3_H03802"
        SQL += ",tb3.H03803 as tb3_H03803"
        SQL += ",tb3.H03804 as tb3_H03804"
        SQL += ",tb3.H03901 as tb3_H03901"
        SQL += ",tb3.H03902 as tb3_H03902"
        SQL += ",tb3.H03903 as tb3_H03903"
        SQL += ",tb3.H03904 as tb3_H03904"
        SQL += ",tb3.H04001 as tb3_H04001"
        SQL += ",tb3.H04002 as tb3_H04002"
        SQL += ",tb3.H04003 as tb3_H04003"
        SQL += ",tb3.H04004 as tb3_H04004"
        SQL += ",tb3.H07701 as tb3_H07701"
        SQL += ",tb3.H07702 as tb3_H07702"
        SQL += ",tb3.H07703 as tb3_H07703"
        SQL += ",tb3.H07704 as tb3_H07704"
        SQL += ",tb3.H07801 as tb3_H07801"
        SQL += ",tb3.H07802 as tb3_H07802"
        SQL += ",tb3.H07803 as tb3_H07803"
        SQL += ",tb3.H07804 as tb3_H07804"
        SQL += ",tb3.H07901 as tb3_H07901"
        SQL += ",tb3.H07902 as tb3_H07902"
        SQL += ",tb3.H07903 as tb3_H07903"
        SQL += ",tb3.H07904 as tb3_H07904"
        SQL += ",tb3.H08001 as tb3_H08001"
        SQL += ",tb3.H08002 as tb3_H08002"
        SQL += ",tb3.H08003 as tb3_H08003"
        SQL += ",tb3.H08004 as tb3_H08004"


        SQL += ", hm1.TNM as hm1_TNM"
        SQL += ", hm1.HNM as hm1_HNM"
        SQL += ", tm1.TNM as tm1_TNM"
        ' Uses oldhcd when it is greater than zero, otherwise hcd, zero-padded to three digits
        ' with FM000. For example, oldhcd 0 with hcd 7 gives '007', and oldhcd 12 gives '012'.
        ' When no master row matches, both are null and the result is null.
        SQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        SQL += ", jm1.印刷Ｆ as jm1_印刷F"
        SQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Formats the check time as 24-hour text, so a time of 2:05:09 pm prints as 14:05:09.
        SQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        SQL += ", gm1.GENGO as gm1_GENGO"
        SQL += ", gm1.SDATE as gm1_SDATE"
        SQL += ", gm2.GENGO as gm2_GENGO"
        SQL += ", gm2.SDATE as gm2_SDATE"
        SQL += ", gm3.GENGO as gm3_GENGO"
        SQL += ", gm3.SDATE as gm3_SDATE"

        ' Reference month for the stuki column and the gm3 era lookup, derived from gﾈﾝｹﾞﾂ.
        Dim wymd As Date
        ' Insurer numbers 0, 1 through 299, and 999 step back three months from gﾈﾝｹﾞﾂ; every
        ' other number steps back two. A June gﾈﾝｹﾞﾂ therefore gives March for insurer 150 and
        ' April for insurer 300. IIf evaluates both DateAdd calls before choosing one and returns
        ' Object, which is converted to Date on assignment.
        wymd = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The Date is joined with & and so takes the default string conversion of the current
        ' culture. The GENGO joins below use an explicit yyyyMMdd format instead.
        SQL += ",'" & wymd & "' as stuki"

        SQL += " from 様式24HF01N as tb1"
        ' Both joins are inner joins on year, prefecture and insurer number, so an insurer missing
        ' from tb2 or tb3 is left out of the report entirely.
        SQL += " inner join 様式24HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        SQL += " inner join 様式24HF013N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' Left joins keep the tb1 row when no insurer or prefecture master row matches; the name
        ' columns then come back null.
        SQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' Grouping by every selected column works as a DISTINCT over the status rows, and only
        ' rows with DIV 'K' are matched. If a key still has more than one distinct status row, the
        ' report row is repeated once for each.
        SQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Each GENGO join picks the era row whose SDATE to EDATE range contains the date: gm1 for
        ' gﾈﾝﾄﾞ, gm2 for gﾈﾝｹﾞﾂ and gm3 for wymd. The dates are compared as fixed-width yyyyMMdd
        ' strings, which sort in the same order as the dates. A date covered by no row yields null
        ' era columns.
        SQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        SQL += " left join GENGO as gm3 on gm3.SDATE <= '" & wymd.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wymd.ToString("yyyyMMdd") & "'"

        ' With gikbn1 0 the inlined test becomes 0 = 0 and selects only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. With
        ' gikbn1 1 it selects every insurer whose master SEL is 1. Either way, 基様式選択表.Y024FN must
        ' also be 1 for that year and insurer; a missing row gives null and excludes the insurer.
        ' The trailing tb3 conditions repeat the join condition and remove no further rows. gﾈﾝﾄﾞ
        ' is inlined here through its default string conversion, not yyyyMMdd.
        SQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   (( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))   and    (select Y024FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1   and   tb1.年度 = tb3.年度   and   tb1.都道府県番号 = tb3.都道府県番号   and   tb1.保険者番号 = tb3.保険者番号"

        ' Sorts rows by insurer number, so when gikbn1 is 1 the selected insurers print in
        ' ascending number order.
        SQL += " ORDER BY tb1.保険者番号 "
        ' The statement ends with a semicolon before it is passed to PrintExec along with the
        ' report name.
        SQL += ";"
        '----------------------------------------------

        Try
            '印刷処理実行
            If PrintExec("基024F1続印", SQL) = True Then
                ' Set only on an explicit True from PrintExec; any other result leaves rtn False.
                rtn = True
            End If

        Catch ex As Exception
            ' The report name is placed directly in front of the original message with no
            ' separator, and the original exception is kept as InnerException.
            Throw New Exception("基024F1続印" & ex.Message, ex)
        End Try

        ' Reached only when no exception escaped, and carries the PrintExec outcome.
        Return rtn

    End Function
#End Region

#Region "基024F2印"
    ''' <summary>
    ''' Builds the query for report 基024F2印 in the same shape as the function above, but from the
    ''' single table 様式24HF02. Inclusion is gated by the Y024F flag rather than Y024FN. With no
    ''' inner joins, every filtered row of that table is printed.
    ''' </summary>
    Public Function 基024F2印_Print() As Boolean

        ' Remains False unless PrintExec returns True.
        Dim rtn As Boolean = False
        Dim SQL As String = ""

        '----- SQL ------------------------------------
        SQL = "select "
        ' Columns from 様式24HF02 only, aliased with the tb1_ prefix in the same way as in the first
        ' report.
        SQL += " tb1.年度 as tb1_年度"
        SQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL += ",tb1.保険者番号 as tb1_保険者番号"
        SQL += ",tb1.省令8条 as tb1_省令8条"
        SQL += ",tb1.H056I as tb1_H056I"
        SQL += ",tb1.H057I as tb1_H057I"
        SQL += ",tb1.H058I as tb1_H058I"
        SQL += ",tb1.H059I as tb1_H059I"
        SQL += ",tb1.H060I as tb1_H060I"
        SQL += ",tb1.H001 as tb1_H001"
        SQL += ",tb1.H066I as tb1_H066I"
        SQL += ",tb1.H05601 as tb1_H05601"
        SQL += ",tb1.H05602 as tb1_H05602"
        SQL += ",tb1.H05603 as tb1_H05603"
        SQL += ",tb1.H05604 as tb1_H05604"
        SQL += ",tb1.H05701 as tb1_H05701"
        SQL += ",tb1.H05702 as tb1_H05702"
        SQL += ",tb1.H05703 as tb1_H05703"
        SQL += ",tb1.H05704 as tb1_H05704"
        SQL += ",tb1.H05801 as tb1_H05801"
        SQL += ",tb1.H05802 as tb1_H05802"
        SQL += ",tb1.H05803 as tb1_H05803"
        SQL += ",tb1.H05804 as tb1_H05804"
        SQL += ",tb1.H05901 as tb1_H05901"
        SQL += ",tb1.H05902 as tb1_H05902"
        SQL += ",tb1.H05903 as tb1_H05903"
        SQL += ",tb1.H05904 as tb1_H05904"
        SQL += ",tb1.H06001 as tb1_H06001"
        SQL += ",tb1.H06002 as tb1_H06002"
        SQL += ",tb1.H06003 as tb1_H06003"
        SQL += ",tb1.H06004 as tb1_H06004"
        SQL += ",tb1.H01001 as tb1_H01001"
        SQL += ",tb1.H01002 as tb1_H01002"
        SQL += ",tb1.H01003 as tb1_H01003"
        SQL += ",tb1.H01004 as tb1_H01004"
        SQL += ",tb1.H06601 as tb1_H06601"
        SQL += ",tb1.H06602 as tb1_H06602"
        SQL += ",tb1.H06603 as tb1_H06603"
        SQL += ",tb1.H06604 as tb1_H06604"

        SQL += ", hm1.TNM as hm1_TNM"
        SQL += ", hm1.HNM as hm1_HNM"
        SQL += ", tm1.TNM as tm1_TNM"
        ' Same three-digit code rule as the first report: oldhcd when it is positive, otherwise
        ' hcd.
        SQL += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"

        SQL += ", jm1.印刷Ｆ as jm1_印刷F"
        SQL += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Check time rendered as HH24:MI:SS text, identical to the first report.
        SQL += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        SQL += ", gm1.GENGO as gm1_GENGO"
        SQL += ", gm1.SDATE as gm1_SDATE"
        SQL += ", gm2.GENGO as gm2_GENGO"
        SQL += ", gm2.SDATE as gm2_SDATE"
        SQL += ", gm3.GENGO as gm3_GENGO"
        SQL += ", gm3.SDATE as gm3_SDATE"

        Dim wymd As Date
        ' Repeats the same month rule as the first report: three months back for insurer 0, 1 to
        ' 299 or 999, otherwise two. Changing the rule in one function without the other would
        ' make the two reports disagree.
        wymd = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        SQL += ",'" & wymd & "' as stuki"

        ' Single source table, so there is no requirement that matching rows exist elsewhere for
        ' an insurer to be printed.
        SQL += " from 様式24HF02 as tb1"

        SQL += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQL += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        ' Same distinct status subquery, limited to DIV 'K'; duplicate distinct rows would repeat
        ' a report row.
        SQL += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        SQL += " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        SQL += " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' The gm3 era is looked up for wymd as yyyyMMdd text, matching the range comparison used
        ' in the first report.
        SQL += " left join GENGO as gm3 on gm3.SDATE <= '" & wymd.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & wymd.ToString("yyyyMMdd") & "'"

        ' Applies the same single-insurer or SEL = 1 selection driven by gikbn1, but requires
        ' 基様式選択表.Y024F to be 1. A missing selection row excludes the insurer.
        SQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "   and   (( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))   and    (select Y024F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"

        ' Rows are ordered by insurer number.
        SQL += " ORDER BY tb1.保険者番号 "
        SQL += ";"
        '----------------------------------------------

        Try
            '印刷処理実行
            If PrintExec("基024F2印", SQL) = True Then
                ' Reports success only when PrintExec returns True.
                rtn = True
            End If

        Catch ex As Exception
            ' Wraps any failure with the report name prefixed to the message and the original
            ' exception kept as InnerException.
            Throw New Exception("基024F2印" & ex.Message, ex)
        End Try

        ' Returns the PrintExec outcome, False by default.
        Return rtn

    End Function
#End Region

#End Region

End Class
