' Two print routines build one large SQL query each and hand it to PrintExec with a report key.
' The query pairs a main table with a companion table on year, prefecture number and insurer
' number. It adds master-table names, a status row, and era (GENGO) rows for three dates. Rows are
' filtered by the class fields gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1, which must
' be set before either method is called. Each method returns True only when PrintExec reports
' success, and rethrows any exception with the report key prefixed to its message.
Imports CHKIB.CommonConst
Imports CHKIB.ClsCompu
Imports CHKIB.ClsIBDB
Imports CHKIB.clsReportA
Imports CHKIB.ClsReportH
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

#Region "指導管理報告書（様式23-H-04）"
    ''' <summary>
    ''' Builds the query for report key 基023F4印 from 様式23HF04 and 様式23HF042. The result starts as
    ''' False and only becomes True when PrintExec returns True.
    ''' </summary>
    Public Function 基023F4印_Print() As Boolean
        基023F4印_Print = False

        ' The statement is assembled by plain string concatenation, with the field values embedded
        ' directly as literals rather than passed as parameters.
        Dim strSQL As String = ""
        ' Every column is aliased as table alias, underscore, column name, so the result keeps
        ' distinct names even where joined tables share a column name; for example hm1.TNM and
        ' tm1.TNM come out as hm1_TNM and tm1_TNM.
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
        ' Companion-table columns follow in this listed order, where H136I to H140I come before
        ' H138I and H135I, not in numeric order.
        strSQL &= ",tb2.H131I as tb2_H131I"
        strSQL &= ",tb2.H132I as tb2_H132I"
        strSQL &= ",tb2.H133I as tb2_H133I"
        strSQL &= ",tb2.H134I as tb2_H134I"
        strSQL &= ",tb2.H136I as tb2_H136I"
        strSQL &= ",tb2.H137I as tb2_H137I"
        strSQL &= ",tb2.H139I as tb2_H139I"
        strSQL &= ",tb2.H140I as tb2_H140I"
        strSQL &= ",tb2.H138I as tb2_H138I"
        strSQL &= ",tb2.H135I as tb2_H135I"
        strSQL &= ",tb2.H13201 as tb2_H13201"
        strSQL &= ",tb2.H13202 as tb2_H13202"
        strSQL &= ",tb2.H13203 as tb2_H13203"
        strSQL &= ",tb2.H13204 as tb2_H13204"
        strSQL &= ",tb2.H13501 as tb2_H13501"
        strSQL &= ",tb2.H13502 as tb2_H13502"
        strSQL &= ",tb2.H13503 as tb2_H13503"
        strSQL &= ",tb2.H13504 as tb2_H13504"
        strSQL &= ",tb2.H13801 as tb2_H13801"
        strSQL &= ",tb2.H13802 as tb2_H13802"
        strSQL &= ",tb2.H13803 as tb2_H13803"
        strSQL &= ",tb2.H13804 as tb2_H13804"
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
        strSQL &= ", hm1.TNM as hm1_TNM"
        strSQL &= ", hm1.HNM as hm1_HNM"
        strSQL &= ", tm1.TNM as tm1_TNM"
        ' Prefers the insurer's oldhcd when it is positive, otherwise its hcd, zero-padded to
        ' three digits; for example oldhcd 12 gives '012', and oldhcd 0 with hcd 7 gives '007'.
        ' With no master row, both are null and the result is null.
        strSQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' Status flag and check date come from the jm1 derived table, and the check time is
        ' formatted as 24-hour HH:MI:SS text.
        strSQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and era start date for three dates: the year field, the year-month field, and
        ' stuki computed below.
        strSQL &= ", gm1.GENGO as gm1_GENGO"
        strSQL &= ", gm1.SDATE as gm1_SDATE"
        strSQL &= ", gm2.GENGO as gm2_GENGO"
        strSQL &= ", gm2.SDATE as gm2_SDATE"
        strSQL &= ", gm3.GENGO as gm3_GENGO"
        strSQL &= ", gm3.SDATE as gm3_SDATE"

        ' And binds tighter than Or, so the test is (1 to 299) or 0 or 999. Those insurer numbers
        ' take three months back from gﾈﾝｹﾞﾂ, and any other number takes two. For example, with
        ' gﾈﾝｹﾞﾂ in month 6, insurer 150 gives month 3 and insurer 300 gives month 4. IIf
        ' evaluates both DateAdd calls either way.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki goes into the select list through VB's default Date-to-String conversion, so its
        ' text follows the current culture, unlike the yyyyMMdd form used in the era join.
        strSQL &= ",'" & stuki & "' as stuki"

        ' The inner join keeps an insurer only when both tables have a row for the same year,
        ' prefecture and insurer. A missing companion row drops that insurer from the output
        ' entirely.
        strSQL &= " from 様式23HF04 as tb1"
        strSQL &= " inner join 様式23HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' Left joins keep the row when a master entry is absent, leaving the name columns null
        ' instead.
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' GROUP BY over every selected column collapses identical status rows. Rows that differ,
        ' for example in check time, still each match and repeat the report row once per distinct
        ' value.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間)"
        ' Only status rows with DIV 'K' are joined; other DIV values never attach.
        strSQL &= " as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Each GENGO row matches when its SDATE to EDATE range, inclusive, contains the date
        ' written as yyyyMMdd text. Fixed-width digit strings compare in date order. Overlapping
        ' ranges would repeat the row, and no match leaves nulls.
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' Same era lookup for the year-month field gﾈﾝｹﾞﾂ.
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' Same era lookup for the stuki date.
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' With gikbn1 = 0 only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is taken. With gikbn1 = 1 every
        ' insurer of the prefecture whose master SEL is 1 is taken, and any other gikbn1 value
        ' matches nothing. The form-selection flag must also be 1. A scalar subquery returning no
        ' row yields null and excludes the insurer; one returning several rows makes the database
        ' raise an error, which reaches the Catch below. gﾈﾝﾄﾞ is embedded here through default
        ' string conversion, not yyyyMMdd.
        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
                & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                & " or  ( " & gikbn1.ToString() & " = 1 " _
                & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) " _
                & " and   (select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and " _
                & " TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        ' Rows reach PrintExec sorted by year, prefecture and insurer number.
        strSQL &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSQL &= ";"

        ' The first argument is the report key that selects what PrintExec prints with this query.
        Try
            ' A False result from PrintExec falls through, so the method returns the False set at
            ' its start.
            If PrintExec("基023F4印", strSQL) Then
                Return True
            End If
        Catch ex As Exception
            ' The key is joined to the message with no separator, and the original exception is
            ' kept as the inner exception.
            Throw New Exception("基023F4印" & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Continuation variant for report key 基023F4続印. It differs from the method above only in its
    ''' source tables 様式23HF04N and 様式23HF042N and its selection column Y023FN; the column list,
    ''' joins, filters and stuki rule are the same and must be kept in step.
    ''' </summary>
    Public Function 基023F4続印_Print() As Boolean
        基023F4続印_Print = False

        ' Assembled the same way as above, with values concatenated into the text.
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
        strSQL &= ",tb2.H131I as tb2_H131I"
        strSQL &= ",tb2.H132I as tb2_H132I"
        strSQL &= ",tb2.H133I as tb2_H133I"
        strSQL &= ",tb2.H134I as tb2_H134I"
        strSQL &= ",tb2.H136I as tb2_H136I"
        strSQL &= ",tb2.H137I as tb2_H137I"
        strSQL &= ",tb2.H139I as tb2_H139I"
        strSQL &= ",tb2.H140I as tb2_H140I"
        strSQL &= ",tb2.H138I as tb2_H138I"
        strSQL &= ",tb2.H135I as tb2_H135I"
        strSQL &= ",tb2.H13201 as tb2_H13201"
        strSQL &= ",tb2.H13202 as tb2_H13202"
        strSQL &= ",tb2.H13203 as tb2_H13203"
        strSQL &= ",tb2.H13204 as tb2_H13204"
        strSQL &= ",tb2.H13501 as tb2_H13501"
        strSQL &= ",tb2.H13502 as tb2_H13502"
        strSQL &= ",tb2.H13503 as tb2_H13503"
        strSQL &= ",tb2.H13504 as tb2_H13504"
        strSQL &= ",tb2.H13801 as tb2_H13801"
        strSQL &= ",tb2.H13802 as tb2_H13802"
        strSQL &= ",tb2.H13803 as tb2_H13803"
        strSQL &= ",tb2.H13804 as tb2_H13804"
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
        strSQL &= ", hm1.TNM as hm1_TNM"
        strSQL &= ", hm1.HNM as hm1_HNM"
        strSQL &= ", tm1.TNM as tm1_TNM"
        ' Same three-digit code rule: a positive oldhcd wins, otherwise hcd is used.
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

        ' Same rule as above: insurers 1 to 299, 0 or 999 go three months back from gﾈﾝｹﾞﾂ, and
        ' all others go two months back.
        Dim stuki As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' Culture-dependent text form of stuki, as in the first method.
        strSQL &= ",'" & stuki & "' as stuki"

        ' The N tables carry the same key columns. The inner join again drops insurers that lack a
        ' companion row.
        strSQL &= " from 様式23HF04N as tb1"
        strSQL &= " inner join 様式23HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        strSQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Identical status lookup; duplicate distinct status rows repeat the output row here too.
        strSQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間)"
        strSQL &= " as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Era lookups for the year, year-month and stuki dates, using inclusive yyyyMMdd text
        ' ranges.
        strSQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'"
        ' Same insurer filter as above, but the form-selection test reads Y023FN, so an insurer
        ' can be chosen for one report and not the other.
        strSQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " _
                & " and  (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " _
                & " or  ( " & gikbn1.ToString() & " = 1 " _
                & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) " _
                & " and   (select Y023FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and " _
                & " TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"

        ' Same year, prefecture, insurer ordering.
        strSQL &= " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        strSQL &= ";"

        Try
            ' A False result leaves the initial False as the return value.
            If PrintExec("基023F4続印", strSQL) Then
                Return True
            End If
        Catch ex As Exception
            ' Wraps the failure with this variant's key prefixed and the original as the inner
            ' exception.
            Throw New Exception("基023F4続印" & ex.Message, ex)
        End Try

    End Function


#End Region


End Class
