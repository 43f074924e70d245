' Builds the SELECT statements for three 基021 report variants and hands each one to PrintExec with
' a report name, returning whether printing succeeded. Every function reads the same shared
' selection values (gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gikbn1), so these must be set
' before a call. The queries share one shape. They select form-table columns, insurer and
' prefecture names, a print-status row, three era rows and a derived stuki date. They filter by
' year, prefecture, an insurer-selection mode and a per-insurer form selector, then sort by year,
' prefecture and insurer. The variants differ only in source tables, selected columns, selector
' column and report name.
Imports System.Data.Common
Imports CHKIB.ClsEntity
Imports System.Data.OleDb

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page




#Region "基本台帳_基021F1続印_Print"

    ''' <summary>
    ''' Prints 基021F1続印 from three joined form tables. The result becomes True only when PrintExec
    ''' reports success. Any exception from PrintExec is rethrown with the report name in front of
    ''' its message and the original kept as the inner exception.
    ''' </summary>
    Public Function 基021F1続印_Print() As Boolean
        基021F1続印_Print = False

        Dim SQLSTR As String = ""

        ' Every column is aliased as its source alias plus an underscore (tb1_, tb2_, hm1_ and so
        ' on). Renaming an alias therefore changes the column name in the result set passed to
        ' PrintExec.
        SQLSTR = "select "
        SQLSTR += " tb1.年度 as tb1_年度"
        SQLSTR += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 as tb1_保険者番号"
        SQLSTR += ",tb1.省令8条 as tb1_省令8条"
        SQLSTR += ",tb1.H011I as tb1_H011I"
        SQLSTR += ",tb1.H012I as tb1_H012I"
        SQLSTR += ",tb1.H013I as tb1_H013I"
        SQLSTR += ",tb1.H014I as tb1_H014I"
        SQLSTR += ",tb1.H015I as tb1_H015I"
        SQLSTR += ",tb1.H016I as tb1_H016I"
        SQLSTR += ",tb1.H017I as tb1_H017I"
        SQLSTR += ",tb1.H018I as tb1_H018I"
        SQLSTR += ",tb1.H019I as tb1_H019I"
        SQLSTR += ",tb1.H020I as tb1_H020I"
        SQLSTR += ",tb1.H022I as tb1_H022I"
        SQLSTR += ",tb1.H02201 as tb1_H02201"
        SQLSTR += ",tb1.H02202 as tb1_H02202"
        SQLSTR += ",tb1.H02203 as tb1_H02203"
        SQLSTR += ",tb1.H02204 as tb1_H02204"
        SQLSTR += ",tb1.H04101 as tb1_H04101"
        SQLSTR += ",tb1.H04102 as tb1_H04102"
        SQLSTR += ",tb1.H04103 as tb1_H04103"
        SQLSTR += ",tb1.H04104 as tb1_H04104"
        SQLSTR += ",tb1.H01101 as tb1_H01101"
        SQLSTR += ",tb1.H01102 as tb1_H01102"
        SQLSTR += ",tb1.H01103 as tb1_H01103"
        SQLSTR += ",tb1.H01104 as tb1_H01104"
        SQLSTR += ",tb1.H01201 as tb1_H01201"
        SQLSTR += ",tb1.H01202 as tb1_H01202"
        SQLSTR += ",tb1.H01203 as tb1_H01203"
        SQLSTR += ",tb1.H01204 as tb1_H01204"
        SQLSTR += ",tb1.H01301 as tb1_H01301"
        SQLSTR += ",tb1.H01302 as tb1_H01302"
        SQLSTR += ",tb1.H01303 as tb1_H01303"
        SQLSTR += ",tb1.H01304 as tb1_H01304"
        SQLSTR += ",tb1.H01401 as tb1_H01401"
        SQLSTR += ",tb1.H01402 as tb1_H01402"
        SQLSTR += ",tb1.H01403 as tb1_H01403"
        SQLSTR += ",tb1.H01404 as tb1_H01404"
        SQLSTR += ",tb1.H01501 as tb1_H01501"
        SQLSTR += ",tb1.H01502 as tb1_H01502"
        SQLSTR += ",tb1.H01503 as tb1_H01503"
        SQLSTR += ",tb1.H01504 as tb1_H01504"
        SQLSTR += ",tb1.H01601 as tb1_H01601"
        SQLSTR += ",tb1.H01602 as tb1_H01602"
        SQLSTR += ",tb1.H01603 as tb1_H01603"
        SQLSTR += ",tb1.H01604 as tb1_H01604"
        SQLSTR += ",tb1.H01701 as tb1_H01701"
        SQLSTR += ",tb1.H01702 as tb1_H01702"
        SQLSTR += ",tb1.H01703 as tb1_H01703"
        SQLSTR += ",tb1.H01704 as tb1_H01704"
        SQLSTR += ",tb1.H01801 as tb1_H01801"
        SQLSTR += ",tb1.H01802 as tb1_H01802"
        SQLSTR += ",tb1.H01803 as tb1_H01803"
        SQLSTR += ",tb1.H01804 as tb1_H01804"
        SQLSTR += ",tb1.H01901 as tb1_H01901"
        SQLSTR += ",tb1.H01902 as tb1_H01902"
        SQLSTR += ",tb1.H01903 as tb1_H01903"
        SQLSTR += ",tb1.H01904 as tb1_H01904"
        SQLSTR += ",tb1.H02001 as tb1_H02001"
        SQLSTR += ",tb1.H02002 as tb1_H02002"
        SQLSTR += ",tb1.H02003 as tb1_H02003"
        SQLSTR += ",tb1.H02004 as tb1_H02004"
        SQLSTR += ",tb1.H01001 as tb1_H01001"
        SQLSTR += ",tb1.H01002 as tb1_H01002"
        SQLSTR += ",tb1.H01003 as tb1_H01003"
        SQLSTR += ",tb1.H01004 as tb1_H01004"
        SQLSTR += ",tb2.H024I as tb2_H024I" 'validate項目
        SQLSTR += ",tb2.H023I as tb2_H023I"
        SQLSTR += ",tb2.H025I as tb2_H025I"
        SQLSTR += ",tb2.H026I as tb2_H026I"
        SQLSTR += ",tb2.H053I as tb2_H053I"
        SQLSTR += ",tb2.H063I as tb2_H063I"
        SQLSTR += ",tb2.H064I as tb2_H064I"
        SQLSTR += ",tb2.H054I as tb2_H054I"
        SQLSTR += ",tb2.H055I as tb2_H055I"
        SQLSTR += ",tb2.H065I as tb2_H065I"
        SQLSTR += ",tb2.H066I as tb2_H066I"
        SQLSTR += ",tb2.H056I as tb2_H056I"
        SQLSTR += ",tb2.H057I as tb2_H057I"
        SQLSTR += ",tb2.H058I as tb2_H058I"
        SQLSTR += ",tb2.H059I as tb2_H059I"
        SQLSTR += ",tb2.H060I as tb2_H060I"
        SQLSTR += ",tb2.H02301 as tb2_H02301"
        SQLSTR += ",tb2.H02302 as tb2_H02302"
        SQLSTR += ",tb2.H02303 as tb2_H02303"
        SQLSTR += ",tb2.H02304 as tb2_H02304"
        SQLSTR += ",tb2.H02401 as tb2_H02401"
        SQLSTR += ",tb2.H02402 as tb2_H02402"
        SQLSTR += ",tb2.H02403 as tb2_H02403"
        SQLSTR += ",tb2.H02404 as tb2_H02404"
        SQLSTR += ",tb2.H02501 as tb2_H02501"
        SQLSTR += ",tb2.H02502 as tb2_H02502"
        SQLSTR += ",tb2.H02503 as tb2_H02503"
        SQLSTR += ",tb2.H02504 as tb2_H02504"
        SQLSTR += ",tb2.H02601 as tb2_H02601"
        SQLSTR += ",tb2.H02602 as tb2_H02602"
        SQLSTR += ",tb2.H02603 as tb2_H02603"
        SQLSTR += ",tb2.H02604 as tb2_H02604"
        SQLSTR += ",tb2.H05301 as tb2_H05301"
        SQLSTR += ",tb2.H05302 as tb2_H05302"
        SQLSTR += ",tb2.H05303 as tb2_H05303"
        SQLSTR += ",tb2.H05304 as tb2_H05304"
        SQLSTR += ",tb2.H06301 as tb2_H06301"
        SQLSTR += ",tb2.H06302 as tb2_H06302"
        SQLSTR += ",tb2.H06303 as tb2_H06303"
        SQLSTR += ",tb2.H06304 as tb2_H06304"
        SQLSTR += ",tb2.H05401 as tb2_H05401"
        SQLSTR += ",tb2.H05402 as tb2_H05402"
        SQLSTR += ",tb2.H05403 as tb2_H05403"
        SQLSTR += ",tb2.H05404 as tb2_H05404"
        SQLSTR += ",tb2.H06401 as tb2_H06401"
        SQLSTR += ",tb2.H06402 as tb2_H06402"
        SQLSTR += ",tb2.H06403 as tb2_H06403"
        SQLSTR += ",tb2.H06404 as tb2_H06404"
        SQLSTR += ",tb2.H05501 as tb2_H05501"
        SQLSTR += ",tb2.H05502 as tb2_H05502"
        SQLSTR += ",tb2.H05503 as tb2_H05503"
        SQLSTR += ",tb2.H05504 as tb2_H05504"
        SQLSTR += ",tb2.H06501 as tb2_H06501"
        SQLSTR += ",tb2.H06502 as tb2_H06502"
        SQLSTR += ",tb2.H06503 as tb2_H06503"
        SQLSTR += ",tb2.H06504 as tb2_H06504"
        SQLSTR += ",tb2.H05601 as tb2_H05601"
        SQLSTR += ",tb2.H05602 as tb2_H05602"
        SQLSTR += ",tb2.H05603 as tb2_H05603"
        SQLSTR += ",tb2.H05604 as tb2_H05604"
        SQLSTR += ",tb2.H06601 as tb2_H06601"
        SQLSTR += ",tb2.H06602 as tb2_H06602"
        SQLSTR += ",tb2.H06603 as tb2_H06603"
        SQLSTR += ",tb2.H06604 as tb2_H06604"
        SQLSTR += ",tb2.H05701 as tb2_H05701"
        SQLSTR += ",tb2.H05702 as tb2_H05702"
        SQLSTR += ",tb2.H05703 as tb2_H05703"
        SQLSTR += ",tb2.H05704 as tb2_H05704"
        SQLSTR += ",tb2.H05801 as tb2_H05801"
        SQLSTR += ",tb2.H05802 as tb2_H05802"
        SQLSTR += ",tb2.H05803 as tb2_H05803"
        SQLSTR += ",tb2.H05804 as tb2_H05804"
        SQLSTR += ",tb2.H05901 as tb2_H05901"
        SQLSTR += ",tb2.H05902 as tb2_H05902"
        SQLSTR += ",tb2.H05903 as tb2_H05903"
        SQLSTR += ",tb2.H05904 as tb2_H05904"
        SQLSTR += ",tb2.H06001 as tb2_H06001"
        SQLSTR += ",tb2.H06002 as tb2_H06002"
        SQLSTR += ",tb2.H06003 as tb2_H06003"
        SQLSTR += ",tb2.H06004 as tb2_H06004"
        SQLSTR += ",tb3.H093I as tb3_H093I" 'validate項目
        SQLSTR += ",tb3.H094I as tb3_H094I"
        SQLSTR += ",tb3.H095I as tb3_H095I"
        SQLSTR += ",tb3.H096I as tb3_H096I"
        SQLSTR += ",tb3.H113I as tb3_H113I"
        SQLSTR += ",tb3.H114I as tb3_H114I"
        SQLSTR += ",tb3.H115I as tb3_H115I"
        SQLSTR += ",tb3.H116I as tb3_H116I"
        SQLSTR += ",tb3.H09301 as tb3_H09301"
        SQLSTR += ",tb3.H09302 as tb3_H09302"
        SQLSTR += ",tb3.H09303 as tb3_H09303"
        SQLSTR += ",tb3.H09304 as tb3_H09304"
        SQLSTR += ",tb3.H11301 as tb3_H11301"
        SQLSTR += ",tb3.H11302 as tb3_H11302"
        SQLSTR += ",tb3.H11303 as tb3_H11303"
        SQLSTR += ",tb3.H11304 as tb3_H11304"
        SQLSTR += ",tb3.H09401 as tb3_H09401"
        SQLSTR += ",tb3.H09402 as tb3_H09402"
        SQLSTR += ",tb3.H09403 as tb3_H09403"
        SQLSTR += ",tb3.H09404 as tb3_H09404"
        SQLSTR += ",tb3.H11401 as tb3_H11401"
        SQLSTR += ",tb3.H11402 as tb3_H11402"
        SQLSTR += ",tb3.H11403 as tb3_H11403"
        SQLSTR += ",tb3.H11404 as tb3_H11404"
        SQLSTR += ",tb3.H09501 as tb3_H09501"
        SQLSTR += ",tb3.H09502 as tb3_H09502"
        SQLSTR += ",tb3.H09503 as tb3_H09503"
        SQLSTR += ",tb3.H09504 as tb3_H09504"
        SQLSTR += ",tb3.H11501 as tb3_H11501"
        SQLSTR += ",tb3.H11502 as tb3_H11502"
        SQLSTR += ",tb3.H11503 as tb3_H11503"
        SQLSTR += ",tb3.H11504 as tb3_H11504"
        SQLSTR += ",tb3.H09601 as tb3_H09601"
        SQLSTR += ",tb3.H09602 as tb3_H09602"
        SQLSTR += ",tb3.H09603 as tb3_H09603"
        SQLSTR += ",tb3.H09604 as tb3_H09604"
        SQLSTR += ",tb3.H11601 as tb3_H11601"
        SQLSTR += ",tb3.H11602 as tb3_H11602"
        SQLSTR += ",tb3.H11603 as tb3_H11603"
        SQLSTR += ",tb3.H11604 as tb3_H11604"


        ' hm1 and tm1 come from left joins. When the master has no matching insurer or prefecture,
        ' these names are null and the row is still printed.
        SQLSTR += ", hm1.TNM as hm1_TNM"
        SQLSTR += ", hm1.HNM as hm1_HNM"
        SQLSTR += ", tm1.TNM as tm1_TNM"
        ' Outputs the insurer code as three zero-padded digits, with FM suppressing the leading
        ' blank, and prefers oldhcd when it is positive. For example, oldhcd 0 with hcd 7 gives
        ' "007", and oldhcd 12 gives "012". A null oldhcd fails the > 0 test and also falls back
        ' to hcd.
        SQLSTR += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') "
        SQLSTR += "else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQLSTR += ", jm1.印刷Ｆ as jm1_印刷F"
        SQLSTR += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is rendered as 24-hour HH:MI:SS text. When no status row matched, it
        ' stays null.
        SQLSTR += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        ' Each GENGO alias supplies the era name and start date for one reference date: gm1 for
        ' gﾈﾝﾄﾞ, gm2 for gﾈﾝｹﾞﾂ and gm3 for the derived G_WKYMD.
        SQLSTR += ", gm1.GENGO as gm1_GENGO"
        SQLSTR += ", gm1.SDATE as gm1_SDATE"
        SQLSTR += ", gm2.GENGO as gm2_GENGO"
        SQLSTR += ", gm2.SDATE as gm2_SDATE"
        SQLSTR += ", gm3.GENGO as gm3_GENGO"
        SQLSTR += ", gm3.SDATE as gm3_SDATE"

        ' Steps back from gﾈﾝｹﾞﾂ by three months for insurer numbers 0, 1 to 299 and 999, and by
        ' two months for every other number. For example, 150 or 999 gives three months earlier,
        ' while 300 or 500 gives two. IIf evaluates both DateAdd calls before choosing, and its
        ' Object result is converted to Date on assignment.
        Dim G_WKYMD As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' G_WKYMD is concatenated into a quoted literal, so its text comes from the implicit
        ' Date-to-String conversion, not the yyyyMMdd format used in the era joins. stuki is
        ' therefore the same constant string on every row.
        SQLSTR += ",'" + G_WKYMD + "' as stuki"

        SQLSTR += " from 様式21HF1N as tb1"
        ' The inner joins keep an insurer-year only when 様式21HF1N, 様式21HF12N and 様式21HF13N all
        ' have a row with the same 年度, 都道府県番号 and 保険者番号. Missing any one of the three removes that
        ' insurer from the report.
        SQLSTR += " inner join 様式21HF12N as tb2 on tb1.年度 =  tb2.年度"
        SQLSTR += " and tb1.都道府県番号 =  tb2.都道府県番号"
        SQLSTR += " and tb1.保険者番号 =  tb2.保険者番号"
        SQLSTR += " inner join 様式21HF13N as tb3 on tb1.年度 =  tb3.年度"
        SQLSTR += " and tb1.都道府県番号 =  tb3.都道府県番号"
        SQLSTR += " and tb1.保険者番号 =  tb3.保険者番号"
        SQLSTR += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQLSTR += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The grouped subquery collapses identical status rows. DIV='K' sits in the join condition
        ' rather than the WHERE clause, so non-K status leaves jm1 null instead of removing the
        ' insurer. Distinct status rows for the same key each still produce an output row.
        SQLSTR += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        ' Finds the era whose range contains the date, comparing SDATE <= date <= EDATE as text.
        ' This matches date order because yyyyMMdd is fixed-width. No matching era leaves the
        ' alias null, and overlapping ranges would each add a row.
        SQLSTR += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        SQLSTR += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        SQLSTR += " left join GENGO as gm3 on gm3.SDATE <= '" + G_WKYMD.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm3.EDATE >= '" + G_WKYMD.ToString("yyyyMMdd") + "'"

        ' Unlike in the era joins, gﾈﾝﾄﾞ is concatenated here without a format, so 年度 is compared
        ' with its implicit string form.
        SQLSTR += "  where tb1.年度 =  '" + gﾈﾝﾄﾞ + "' "
        SQLSTR += " and  tb1.都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() + " "
        ' gikbn1 is written into the SQL as a literal and compared there. A value of 0 keeps only
        ' 保険者番号 = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 keeps every insurer in the prefecture whose 保険者マスタ.SEL is 1.
        ' With gikbn1 = 1 the text reads ( 1 = 0 and ...) or ( 1 = 1 and ...), so only the second
        ' branch can match. Any other value matches no rows.
        SQLSTR += " and  (( " + gikbn1.ToString() + " = 0 "
        SQLSTR += " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() + ") "
        SQLSTR += " or  ( " + gikbn1.ToString() + " = 1 "
        ' Scalar subquery. A missing master row yields null and excludes the insurer, and more
        ' than one row for a TCD/HCD pair makes the database raise an error.
        SQLSTR += " and   " +
                  "(select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " +
                  " and  HCD = tb1.保険者番号) " +
                  " = 1" +
                  ")) "
        ' Keeps only insurers whose 基様式選択表 entry for the year has Y021FN = 1. A missing entry
        ' yields null and drops the row, and the year is again the unformatted gﾈﾝﾄﾞ.
        SQLSTR += " and   " +
                  "(select Y021FN from 基様式選択表 where  NENDO = " +
                  " '" + gﾈﾝﾄﾞ + "' " +
                  "and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号) " +
                  " = 1"
        ' Output order is year, prefecture, insurer. In mode 0 only one insurer passes the filter,
        ' so the order matters there only when the joins yield several rows.
        SQLSTR += " ORDER BY "
        SQLSTR += " tb1.年度 ASC"
        SQLSTR += ",tb1.都道府県番号 ASC"
        SQLSTR += ",tb1.保険者番号 ASC"
        SQLSTR += ";"

        Try
            ' PrintExec receives the report name and the finished SQL, and its Boolean result
            ' decides this function's result.
            If PrintExec("基021F1続印", SQLSTR) = True Then
                基021F1続印_Print = True
            End If
        Catch ex As Exception
            ' The report name is prepended to the message with no separator.
            Throw New Exception("基021F1続印" + ex.Message, ex)
        End Try
    End Function

#End Region

#Region "基本台帳_基021F2印_Print"

    ''' <summary>
    ''' Prints 基021F2印 from the single table 様式21HF2, with no tb2 or tb3 joins. Every filtered
    ''' 様式21HF2 row is printed whether or not other form tables hold data. Result and exception
    ''' handling match 基021F1続印_Print.
    ''' </summary>
    Public Function 基021F2印_Print() As Boolean
        基021F2印_Print = False

        Dim SQLSTR As String = ""

        SQLSTR = "select "
        SQLSTR += " tb1.年度 as tb1_年度"
        SQLSTR += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 as tb1_保険者番号"
        SQLSTR += ",tb1.省令8条 as tb1_省令8条"
        ' tb1_H001 is selected only by the two F2 reports; the F1 query has no such column.
        SQLSTR += ",tb1.H056I as tb1_H056I" 'validate項目
        SQLSTR += ",tb1.H057I as tb1_H057I"
        SQLSTR += ",tb1.H058I as tb1_H058I"
        SQLSTR += ",tb1.H059I as tb1_H059I"
        SQLSTR += ",tb1.H060I as tb1_H060I"
        SQLSTR += ",tb1.H001 as tb1_H001"
        SQLSTR += ",tb1.H05601 as tb1_H05601"
        SQLSTR += ",tb1.H05602 as tb1_H05602"
        SQLSTR += ",tb1.H05603 as tb1_H05603"
        SQLSTR += ",tb1.H05604 as tb1_H05604"
        SQLSTR += ",tb1.H05701 as tb1_H05701"
        SQLSTR += ",tb1.H05702 as tb1_H05702"
        SQLSTR += ",tb1.H05703 as tb1_H05703"
        SQLSTR += ",tb1.H05704 as tb1_H05704"
        SQLSTR += ",tb1.H05801 as tb1_H05801"
        SQLSTR += ",tb1.H05802 as tb1_H05802"
        SQLSTR += ",tb1.H05803 as tb1_H05803"
        SQLSTR += ",tb1.H05804 as tb1_H05804"
        SQLSTR += ",tb1.H05901 as tb1_H05901"
        SQLSTR += ",tb1.H05902 as tb1_H05902"
        SQLSTR += ",tb1.H05903 as tb1_H05903"
        SQLSTR += ",tb1.H05904 as tb1_H05904"
        SQLSTR += ",tb1.H06001 as tb1_H06001"
        SQLSTR += ",tb1.H06002 as tb1_H06002"
        SQLSTR += ",tb1.H06003 as tb1_H06003"
        SQLSTR += ",tb1.H06004 as tb1_H06004"
        SQLSTR += ",tb1.H01001 as tb1_H01001"
        SQLSTR += ",tb1.H01002 as tb1_H01002"
        SQLSTR += ",tb1.H01003 as tb1_H01003"
        SQLSTR += ",tb1.H01004 as tb1_H01004"

        SQLSTR += ", hm1.TNM as hm1_TNM"
        SQLSTR += ", hm1.HNM as hm1_HNM"
        SQLSTR += ", tm1.TNM as tm1_TNM"
        SQLSTR += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') "
        SQLSTR += "else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQLSTR += ", jm1.印刷Ｆ as jm1_印刷F"
        SQLSTR += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQLSTR += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        SQLSTR += ", gm1.GENGO as gm1_GENGO"
        SQLSTR += ", gm1.SDATE as gm1_SDATE"
        SQLSTR += ", gm2.GENGO as gm2_GENGO"
        SQLSTR += ", gm2.SDATE as gm2_SDATE"
        SQLSTR += ", gm3.GENGO as gm3_GENGO"
        SQLSTR += ", gm3.SDATE as gm3_SDATE"

        ' Same derivation as in the F1 report: three months before gﾈﾝｹﾞﾂ for insurer numbers 0, 1
        ' to 299 or 999, otherwise two months.
        Dim G_WKYMD As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        SQLSTR += ",'" + G_WKYMD + "' as stuki"

        SQLSTR += " from 様式21HF2 as tb1"
        SQLSTR += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQLSTR += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' As in the F1 query, only DIV='K' status rows attach, and distinct status rows for one
        ' insurer multiply its output.
        SQLSTR += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        SQLSTR += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        SQLSTR += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        SQLSTR += " left join GENGO as gm3 on gm3.SDATE <= '" + G_WKYMD.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm3.EDATE >= '" + G_WKYMD.ToString("yyyyMMdd") + "'"

        ' Same filter chain as the F1 query: year, prefecture, insurer mode, then form selector,
        ' with gﾈﾝﾄﾞ again in its unformatted string form.
        SQLSTR += "  where tb1.年度 =  '" + gﾈﾝﾄﾞ + "' "
        SQLSTR += " and  tb1.都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() + " "
        SQLSTR += " and  (( " + gikbn1.ToString() + " = 0 "
        SQLSTR += " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() + ") "
        SQLSTR += " or  ( " + gikbn1.ToString() + " = 1 "
        SQLSTR += " and   " +
                  "(select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " +
                  " and  HCD = tb1.保険者番号) " +
                  " = 1" +
                  ")) "
        ' This report is gated by Y021F, while both 続印 variants use Y021FN. A null or non-1
        ' selector drops the insurer.
        SQLSTR += " and   " +
                  "(select Y021F from 基様式選択表 where  NENDO = " +
                  " '" + gﾈﾝﾄﾞ + "' " +
                  "and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号) " +
                  " = 1"
        SQLSTR += " ORDER BY "
        SQLSTR += " tb1.年度 ASC"
        SQLSTR += ",tb1.都道府県番号 ASC"
        SQLSTR += ",tb1.保険者番号 ASC"
        SQLSTR += ";"

        Try
            ' The name 基021F2印 is passed to PrintExec and also appears in the rethrown message, so
            ' the two must stay in step when renaming.
            If PrintExec("基021F2印", SQLSTR) = True Then
                基021F2印_Print = True
            End If
        Catch ex As Exception
            Throw New Exception("基021F2印" + ex.Message, ex)
        End Try
    End Function

#End Region

#Region "基本台帳_基021F2続印_Print"

    ''' <summary>
    ''' Prints 基021F2続印 with the same columns, joins and filters as 基021F2印_Print, but reads
    ''' 様式21HF2N and is gated by Y021FN. Keeping the two F2 reports aligned means editing both query
    ''' texts.
    ''' </summary>
    Public Function 基021F2続印_Print() As Boolean
        基021F2続印_Print = False

        Dim SQLSTR As String = ""

        SQLSTR = "select "
        SQLSTR += " tb1.年度 as tb1_年度"
        SQLSTR += ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 as tb1_保険者番号"
        SQLSTR += ",tb1.省令8条 as tb1_省令8条"
        SQLSTR += ",tb1.H056I as tb1_H056I" 'validate項目
        SQLSTR += ",tb1.H057I as tb1_H057I"
        SQLSTR += ",tb1.H058I as tb1_H058I"
        SQLSTR += ",tb1.H059I as tb1_H059I"
        SQLSTR += ",tb1.H060I as tb1_H060I"
        SQLSTR += ",tb1.H001 as tb1_H001"
        SQLSTR += ",tb1.H05601 as tb1_H05601"
        SQLSTR += ",tb1.H05602 as tb1_H05602"
        SQLSTR += ",tb1.H05603 as tb1_H05603"
        SQLSTR += ",tb1.H05604 as tb1_H05604"
        SQLSTR += ",tb1.H05701 as tb1_H05701"
        SQLSTR += ",tb1.H05702 as tb1_H05702"
        SQLSTR += ",tb1.H05703 as tb1_H05703"
        SQLSTR += ",tb1.H05704 as tb1_H05704"
        SQLSTR += ",tb1.H05801 as tb1_H05801"
        SQLSTR += ",tb1.H05802 as tb1_H05802"
        SQLSTR += ",tb1.H05803 as tb1_H05803"
        SQLSTR += ",tb1.H05804 as tb1_H05804"
        SQLSTR += ",tb1.H05901 as tb1_H05901"
        SQLSTR += ",tb1.H05902 as tb1_H05902"
        SQLSTR += ",tb1.H05903 as tb1_H05903"
        SQLSTR += ",tb1.H05904 as tb1_H05904"
        SQLSTR += ",tb1.H06001 as tb1_H06001"
        SQLSTR += ",tb1.H06002 as tb1_H06002"
        SQLSTR += ",tb1.H06003 as tb1_H06003"
        SQLSTR += ",tb1.H06004 as tb1_H06004"
        SQLSTR += ",tb1.H01001 as tb1_H01001"
        SQLSTR += ",tb1.H01002 as tb1_H01002"
        SQLSTR += ",tb1.H01003 as tb1_H01003"
        SQLSTR += ",tb1.H01004 as tb1_H01004"

        SQLSTR += ", hm1.TNM as hm1_TNM"
        SQLSTR += ", hm1.HNM as hm1_HNM"
        SQLSTR += ", tm1.TNM as tm1_TNM"
        SQLSTR += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') "
        SQLSTR += "else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        SQLSTR += ", jm1.印刷Ｆ as jm1_印刷F"
        SQLSTR += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        SQLSTR += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"

        SQLSTR += ", gm1.GENGO as gm1_GENGO"
        SQLSTR += ", gm1.SDATE as gm1_SDATE"
        SQLSTR += ", gm2.GENGO as gm2_GENGO"
        SQLSTR += ", gm2.SDATE as gm2_SDATE"
        SQLSTR += ", gm3.GENGO as gm3_GENGO"
        SQLSTR += ", gm3.SDATE as gm3_SDATE"

        Dim G_WKYMD As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        SQLSTR += ",'" + G_WKYMD + "' as stuki"

        ' Source table for this variant; 基021F2印_Print reads 様式21HF2 instead.
        SQLSTR += " from 様式21HF2N as tb1"
        SQLSTR += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        SQLSTR += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        SQLSTR += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"

        SQLSTR += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        SQLSTR += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        SQLSTR += " left join GENGO as gm3 on gm3.SDATE <= '" + G_WKYMD.ToString("yyyyMMdd") + "'"
        SQLSTR += " AND gm3.EDATE >= '" + G_WKYMD.ToString("yyyyMMdd") + "'"

        SQLSTR += "  where tb1.年度 =  '" + gﾈﾝﾄﾞ + "' "
        SQLSTR += " and  tb1.都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() + " "
        SQLSTR += " and  (( " + gikbn1.ToString() + " = 0 "
        SQLSTR += " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() + ") "
        SQLSTR += " or  ( " + gikbn1.ToString() + " = 1 "
        SQLSTR += " and   " +
                  "(select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " +
                  " and  HCD = tb1.保険者番号) " +
                  " = 1" +
                  ")) "
        ' Gated by Y021FN, the same selector 基021F1続印_Print uses, so one selector entry enables
        ' both 続印 reports for an insurer.
        SQLSTR += " and   " +
                  "(select Y021FN from 基様式選択表 where  NENDO = " +
                  " '" + gﾈﾝﾄﾞ + "' " +
                  "and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号) " +
                  " = 1"
        SQLSTR += " ORDER BY "
        SQLSTR += " tb1.年度 ASC"
        SQLSTR += ",tb1.都道府県番号 ASC"
        SQLSTR += ",tb1.保険者番号 ASC"
        SQLSTR += ";"

        Try
            ' Success and failure handling follow the other two functions; only the report name
            ' differs.
            If PrintExec("基021F2続印", SQLSTR) = True Then
                基021F2続印_Print = True
            End If
        Catch ex As Exception
            Throw New Exception("基021F2続印" + ex.Message, ex)
        End Try
    End Function

#End Region

End Class
