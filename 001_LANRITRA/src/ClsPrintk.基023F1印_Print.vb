' Builds one SQL select per report variant and hands it, with a form key, to PrintExec, returning
' True only when PrintExec does. Each query reads the form's data for the year in gﾈﾝﾄﾞ and the
' prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It joins the insurer and prefecture masters, a status table and
' three GENGO era lookups, and orders rows by year, prefecture and insurer. Which insurers appear
' depends on gikbn1 and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so those shared values, along with gﾈﾝｹﾞﾂ, must be set
' before any of these methods runs. The three methods differ only in source tables, selected
' columns, the selection-table flag tested and the key passed on.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

#Region "帳票印刷(印刷処理用)"
#Region "２３条被保険者証等再発行申請書（１）"
    ''' <summary>
    ''' Returns the PrintExec result for key 基023F1印, run over the joined 様式23HF01 and 様式23HF012
    ''' rows.
    ''' </summary>
    Public Function 基023F1印_Print() As Boolean
        ' Stays False unless PrintExec reports success; a thrown exception bypasses the return
        ' entirely.
        Dim rtnCode As Boolean = False
        Dim sql As String = ""

        ' Every output column gets an alias prefixed with its source alias (tb1_, tb2_, hm1_ and
        ' so on), so same-named columns such as hm1.TNM and tm1.TNM stay distinct in the result
        ' set.
        sql = "select "
        sql += " tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.省令8条 as tb1_省令8条"
        sql += ",tb1.H011I as tb1_H011I"
        sql += ",tb1.H012I as tb1_H012I"
        sql += ",tb1.H013I as tb1_H013I"
        sql += ",tb1.H014I as tb1_H014I"
        sql += ",tb1.H015I as tb1_H015I"
        sql += ",tb1.H016I as tb1_H016I"
        sql += ",tb1.H017I as tb1_H017I"
        sql += ",tb1.H018I as tb1_H018I"
        sql += ",tb1.H019I as tb1_H019I"
        sql += ",tb1.H020I as tb1_H020I"
        sql += ",tb1.H022I as tb1_H022I"
        sql += ",tb1.H02201 as tb1_H02201"
        sql += ",tb1.H02202 as tb1_H02202"
        sql += ",tb1.H02203 as tb1_H02203"
        sql += ",tb1.H02204 as tb1_H02204"
        sql += ",tb1.H04101 as tb1_H04101"
        sql += ",tb1.H04102 as tb1_H04102"
        sql += ",tb1.H04103 as tb1_H04103"
        sql += ",tb1.H04104 as tb1_H04104"
        sql += ",tb1.H01101 as tb1_H01101"
        sql += ",tb1.H01102 as tb1_H01102"
        sql += ",tb1.H01103 as tb1_H01103"
        sql += ",tb1.H01104 as tb1_H01104"
        sql += ",tb1.H01201 as tb1_H01201"
        sql += ",tb1.H01202 as tb1_H01202"
        sql += ",tb1.H01203 as tb1_H01203"
        sql += ",tb1.H01204 as tb1_H01204"
        sql += ",tb1.H01301 as tb1_H01301"
        sql += ",tb1.H01302 as tb1_H01302"
        sql += ",tb1.H01303 as tb1_H01303"
        sql += ",tb1.H01304 as tb1_H01304"
        sql += ",tb1.H01401 as tb1_H01401"
        sql += ",tb1.H01402 as tb1_H01402"
        sql += ",tb1.H01403 as tb1_H01403"
        sql += ",tb1.H01404 as tb1_H01404"
        sql += ",tb1.H01501 as tb1_H01501"
        sql += ",tb1.H01502 as tb1_H01502"
        sql += ",tb1.H01503 as tb1_H01503"
        sql += ",tb1.H01504 as tb1_H01504"
        sql += ",tb1.H01601 as tb1_H01601"
        sql += ",tb1.H01602 as tb1_H01602"
        sql += ",tb1.H01603 as tb1_H01603"
        sql += ",tb1.H01604 as tb1_H01604"
        sql += ",tb1.H01701 as tb1_H01701"
        sql += ",tb1.H01702 as tb1_H01702"
        sql += ",tb1.H01703 as tb1_H01703"
        sql += ",tb1.H01704 as tb1_H01704"
        sql += ",tb1.H01801 as tb1_H01801"
        sql += ",tb1.H01802 as tb1_H01802"
        sql += ",tb1.H01803 as tb1_H01803"
        sql += ",tb1.H01804 as tb1_H01804"
        sql += ",tb1.H01901 as tb1_H01901"
        sql += ",tb1.H01902 as tb1_H01902"
        sql += ",tb1.H01903 as tb1_H01903"
        sql += ",tb1.H01904 as tb1_H01904"
        sql += ",tb1.H02001 as tb1_H02001"
        sql += ",tb1.H02002 as tb1_H02002"
        sql += ",tb1.H02003 as tb1_H02003"
        sql += ",tb1.H02004 as tb1_H02004"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb2.H053I as tb2_H053I"
        sql += ",tb2.H054I as tb2_H054I"
        sql += ",tb2.H055I as tb2_H055I"
        sql += ",tb2.H056I as tb2_H056I"
        sql += ",tb2.H057I as tb2_H057I"
        sql += ",tb2.H058I as tb2_H058I"
        sql += ",tb2.H059I as tb2_H059I"
        sql += ",tb2.H060I as tb2_H060I"
        sql += ",tb2.H05301 as tb2_H05301"
        sql += ",tb2.H05302 as tb2_H05302"
        sql += ",tb2.H05303 as tb2_H05303"
        sql += ",tb2.H05304 as tb2_H05304"
        sql += ",tb2.H05401 as tb2_H05401"
        sql += ",tb2.H05402 as tb2_H05402"
        sql += ",tb2.H05403 as tb2_H05403"
        sql += ",tb2.H05404 as tb2_H05404"
        sql += ",tb2.H05501 as tb2_H05501"
        sql += ",tb2.H05502 as tb2_H05502"
        sql += ",tb2.H05503 as tb2_H05503"
        sql += ",tb2.H05504 as tb2_H05504"
        sql += ",tb2.H05601 as tb2_H05601"
        sql += ",tb2.H05602 as tb2_H05602"
        sql += ",tb2.H05603 as tb2_H05603"
        sql += ",tb2.H05604 as tb2_H05604"
        sql += ",tb2.H05701 as tb2_H05701"
        sql += ",tb2.H05702 as tb2_H05702"
        sql += ",tb2.H05703 as tb2_H05703"
        sql += ",tb2.H05704 as tb2_H05704"
        sql += ",tb2.H05801 as tb2_H05801"
        sql += ",tb2.H05802 as tb2_H05802"
        sql += ",tb2.H05803 as tb2_H05803"
        sql += ",tb2.H05804 as tb2_H05804"
        sql += ",tb2.H05901 as tb2_H05901"
        sql += ",tb2.H05902 as tb2_H05902"
        sql += ",tb2.H05903 as tb2_H05903"
        sql += ",tb2.H05904 as tb2_H05904"
        sql += ",tb2.H06001 as tb2_H06001"
        sql += ",tb2.H06002 as tb2_H06002"
        sql += ",tb2.H06003 as tb2_H06003"
        sql += ",tb2.H06004 as tb2_H06004"
        sql += ", hm1.TNM as hm1_TNM"
        sql += ", hm1.HNM as hm1_HNM"
        sql += ", tm1.TNM as tm1_TNM"
        ' Prefers the old insurer code when it is positive and otherwise uses the current one,
        ' zero-padded to three digits. For example, oldhcd 0 with hcd 7 gives '007', and oldhcd 12
        ' gives '012' whatever hcd is. With no master row, both are null and the column is null.
        sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sql += ", jm1.印刷Ｆ as jm1_印刷F"
        sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is turned into text here, so it arrives as a string like 'HH:MM:SS'
        ' rather than as a time value.
        sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' gm1, gm2 and gm3 are the era rows whose ranges contain gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ and the shifted
        ' month below, in that order.
        sql += ", gm1.GENGO as gm1_GENGO"
        sql += ", gm1.SDATE as gm1_SDATE"
        sql += ", gm2.GENGO as gm2_GENGO"
        sql += ", gm2.SDATE as gm2_SDATE"
        sql += ", gm3.GENGO as gm3_GENGO"
        sql += ", gm3.SDATE as gm3_SDATE"
        ' And binds tighter than Or, so the test reads (1 to 299) Or 0 Or 999. For those insurer
        ' numbers the date moves back three months, and for any other number back two. For
        ' example, 150 turns a May gﾈﾝｹﾞﾂ into February, while 300 turns it into March. IIf
        ' evaluates both DateAdd calls before choosing one.
        Dim gﾈﾝｹﾞﾂ_Gap As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' The shifted date is embedded as a constant column using the default string form of a
        ' Date, not the yyyyMMdd form used in the era joins.
        sql += ",'" & gﾈﾝｹﾞﾂ_Gap & "' as stuki"
        ' The inner join keeps only rows present in both form tables for the same year, prefecture
        ' and insurer.
        sql += " from 様式23HF01 as tb1"
        sql += " inner join 様式23HF012 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The master joins are left joins, so a missing insurer or prefecture master row leaves
        ' its columns null rather than dropping the form row.
        sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping by every selected column removes exact duplicates from the status table,
        ' restricted to DIV 'K'. If one year, prefecture and insurer has several distinct status
        ' combinations, each form row is repeated once per combination.
        sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' The era match compares yyyyMMdd strings, which only orders correctly if SDATE and EDATE
        ' are stored in the same eight-digit form. If no era covers the date, the gm columns are
        ' null. If several cover it, the form rows multiply.
        sql += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "' AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "' AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm3 on gm3.SDATE <= '" + gﾈﾝｹﾞﾂ_Gap.ToString("yyyyMMdd") + "' AND gm3.EDATE >= '" + gﾈﾝｹﾞﾂ_Gap.ToString("yyyyMMdd") + "'"

        ' The year is compared through the default string conversion of gﾈﾝﾄﾞ, which differs from
        ' the yyyyMMdd form used in the era joins above.
        sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sql += " and  tb1.都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + " "
        ' gikbn1 is inlined as a literal, so the database sees a constant test. A value of 0
        ' selects only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 selects every insurer in the prefecture
        ' whose master SEL is 1. Any other value matches no rows.
        sql += " and  (( " + gikbn1.ToString + " = 0 "
        sql += " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString + ") "
        sql += " or  ( " + gikbn1.ToString + " = 1 "
        ' A missing master row yields null here, which fails the = 1 test and excludes the
        ' insurer.
        sql += " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' The per-year selection table must carry Y023F = 1 for the insurer. An absent row gives
        ' null and excludes it, so a form is printed only for insurers that were explicitly
        ' selected.
        sql += " and   (select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        ' The sort makes multi-insurer output come out in insurer order within the year and
        ' prefecture.
        sql += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        sql += ";"

        Try
            ' PrintExec receives the form key and the finished SQL. Whatever it returns other than
            ' True leaves the result False.
            If PrintExec("基023F1印", sql) = True Then
                rtnCode = True
            End If
        Catch ex As Exception
            ' The form key is prefixed to the message and the original exception is kept as the
            ' inner exception, so callers can tell which report failed.
            Throw New Exception("基023F1印" + ex.Message, ex)
        End Try

        Return rtnCode
    End Function
    ''' <summary>
    ''' Same query as 基023F1印 but against the 様式23HF01N and 様式23HF012N tables, gated by Y023FN and
    ''' printed under key 基023F1続印.
    ''' </summary>
    Public Function 基023F1続印_Print() As Boolean
        Dim rtnCode As Boolean = False
        Dim sql As String = ""

        sql = "select "
        sql += " tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.省令8条 as tb1_省令8条"
        sql += ",tb1.H011I as tb1_H011I"
        sql += ",tb1.H012I as tb1_H012I"
        sql += ",tb1.H013I as tb1_H013I"
        sql += ",tb1.H014I as tb1_H014I"
        sql += ",tb1.H015I as tb1_H015I"
        sql += ",tb1.H016I as tb1_H016I"
        sql += ",tb1.H017I as tb1_H017I"
        sql += ",tb1.H018I as tb1_H018I"
        sql += ",tb1.H019I as tb1_H019I"
        sql += ",tb1.H020I as tb1_H020I"
        sql += ",tb1.H022I as tb1_H022I"
        sql += ",tb1.H02201 as tb1_H02201"
        sql += ",tb1.H02202 as tb1_H02202"
        sql += ",tb1.H02203 as tb1_H02203"
        sql += ",tb1.H02204 as tb1_H02204"
        sql += ",tb1.H04101 as tb1_H04101"
        sql += ",tb1.H04102 as tb1_H04102"
        sql += ",tb1.H04103 as tb1_H04103"
        sql += ",tb1.H04104 as tb1_H04104"
        sql += ",tb1.H01101 as tb1_H01101"
        sql += ",tb1.H01102 as tb1_H01102"
        sql += ",tb1.H01103 as tb1_H01103"
        sql += ",tb1.H01104 as tb1_H01104"
        sql += ",tb1.H01201 as tb1_H01201"
        sql += ",tb1.H01202 as tb1_H01202"
        sql += ",tb1.H01203 as tb1_H01203"
        sql += ",tb1.H01204 as tb1_H01204"
        sql += ",tb1.H01301 as tb1_H01301"
        sql += ",tb1.H01302 as tb1_H01302"
        sql += ",tb1.H01303 as tb1_H01303"
        sql += ",tb1.H01304 as tb1_H01304"
        sql += ",tb1.H01401 as tb1_H01401"
        sql += ",tb1.H01402 as tb1_H01402"
        sql += ",tb1.H01403 as tb1_H01403"
        sql += ",tb1.H01404 as tb1_H01404"
        sql += ",tb1.H01501 as tb1_H01501"
        sql += ",tb1.H01502 as tb1_H01502"
        sql += ",tb1.H01503 as tb1_H01503"
        sql += ",tb1.H01504 as tb1_H01504"
        sql += ",tb1.H01601 as tb1_H01601"
        sql += ",tb1.H01602 as tb1_H01602"
        sql += ",tb1.H01603 as tb1_H01603"
        sql += ",tb1.H01604 as tb1_H01604"
        sql += ",tb1.H01701 as tb1_H01701"
        sql += ",tb1.H01702 as tb1_H01702"
        sql += ",tb1.H01703 as tb1_H01703"
        sql += ",tb1.H01704 as tb1_H01704"
        sql += ",tb1.H01801 as tb1_H01801"
        sql += ",tb1.H01802 as tb1_H01802"
        sql += ",tb1.H01803 as tb1_H01803"
        sql += ",tb1.H01804 as tb1_H01804"
        sql += ",tb1.H01901 as tb1_H01901"
        sql += ",tb1.H01902 as tb1_H01902"
        sql += ",tb1.H01903 as tb1_H01903"
        sql += ",tb1.H01904 as tb1_H01904"
        sql += ",tb1.H02001 as tb1_H02001"
        sql += ",tb1.H02002 as tb1_H02002"
        sql += ",tb1.H02003 as tb1_H02003"
        sql += ",tb1.H02004 as tb1_H02004"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb2.H053I as tb2_H053I"
        sql += ",tb2.H054I as tb2_H054I"
        sql += ",tb2.H055I as tb2_H055I"
        sql += ",tb2.H056I as tb2_H056I"
        sql += ",tb2.H057I as tb2_H057I"
        sql += ",tb2.H058I as tb2_H058I"
        sql += ",tb2.H059I as tb2_H059I"
        sql += ",tb2.H060I as tb2_H060I"
        sql += ",tb2.H05301 as tb2_H05301"
        sql += ",tb2.H05302 as tb2_H05302"
        sql += ",tb2.H05303 as tb2_H05303"
        sql += ",tb2.H05304 as tb2_H05304"
        sql += ",tb2.H05401 as tb2_H05401"
        sql += ",tb2.H05402 as tb2_H05402"
        sql += ",tb2.H05403 as tb2_H05403"
        sql += ",tb2.H05404 as tb2_H05404"
        sql += ",tb2.H05501 as tb2_H05501"
        sql += ",tb2.H05502 as tb2_H05502"
        sql += ",tb2.H05503 as tb2_H05503"
        sql += ",tb2.H05504 as tb2_H05504"
        sql += ",tb2.H05601 as tb2_H05601"
        sql += ",tb2.H05602 as tb2_H05602"
        sql += ",tb2.H05603 as tb2_H05603"
        sql += ",tb2.H05604 as tb2_H05604"
        sql += ",tb2.H05701 as tb2_H05701"
        sql += ",tb2.H05702 as tb2_H05702"
        sql += ",tb2.H05703 as tb2_H05703"
        sql += ",tb2.H05704 as tb2_H05704"
        sql += ",tb2.H05801 as tb2_H05801"
        sql += ",tb2.H05802 as tb2_H05802"
        sql += ",tb2.H05803 as tb2_H05803"
        sql += ",tb2.H05804 as tb2_H05804"
        sql += ",tb2.H05901 as tb2_H05901"
        sql += ",tb2.H05902 as tb2_H05902"
        sql += ",tb2.H05903 as tb2_H05903"
        sql += ",tb2.H05904 as tb2_H05904"
        sql += ",tb2.H06001 as tb2_H06001"
        sql += ",tb2.H06002 as tb2_H06002"
        sql += ",tb2.H06003 as tb2_H06003"
        sql += ",tb2.H06004 as tb2_H06004"
        sql += ", hm1.TNM as hm1_TNM"
        sql += ", hm1.HNM as hm1_HNM"
        sql += ", tm1.TNM as tm1_TNM"
        sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sql += ", jm1.印刷Ｆ as jm1_印刷F"
        sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        sql += ", gm1.GENGO as gm1_GENGO"
        sql += ", gm1.SDATE as gm1_SDATE"
        sql += ", gm2.GENGO as gm2_GENGO"
        sql += ", gm2.SDATE as gm2_SDATE"
        sql += ", gm3.GENGO as gm3_GENGO"
        sql += ", gm3.SDATE as gm3_SDATE"
        ' The same three-month or two-month shift as the other methods, driven by the same
        ' insurer-number ranges.
        Dim gﾈﾝｹﾞﾂ_Gap As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        sql += ",'" & gﾈﾝｹﾞﾂ_Gap & "' as stuki"
        ' Only these two table names, the selection flag and the key differ from 基023F1印. A change
        ' to the shared column list or joins has to be repeated in each method.
        sql += " from 様式23HF01N as tb1"
        ' As in the first method, tb1 rows without a matching tb2 row for year, prefecture and
        ' insurer are dropped.
        sql += " inner join 様式23HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        sql += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "' AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "' AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm3 on gm3.SDATE <= '" + gﾈﾝｹﾞﾂ_Gap.ToString("yyyyMMdd") + "' AND gm3.EDATE >= '" + gﾈﾝｹﾞﾂ_Gap.ToString("yyyyMMdd") + "'"

        sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sql += " and  tb1.都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + " "
        sql += " and  (( " + gikbn1.ToString + " = 0 "
        sql += " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString + ") "
        sql += " or  ( " + gikbn1.ToString + " = 1 "
        sql += " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' Gated by the Y023FN flag, so this variant can be selected independently of Y023F for the
        ' same insurer.
        sql += " and   (select Y023FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        sql += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        sql += ";"

        Try
            ' The key 基023F1続印 is what distinguishes this run from the first variant when it
            ' reaches PrintExec.
            If PrintExec("基023F1続印", sql) = True Then
                rtnCode = True
            End If
        Catch ex As Exception
            ' Errors are re-raised with the 基023F1続印 key prefixed and the original as the inner
            ' exception.
            Throw New Exception("基023F1続印" + ex.Message, ex)
        End Try

        Return rtnCode
    End Function
#End Region
#Region "２３条被保険者証等再発行申請書（２）"
    ''' <summary>
    ''' Prints key 基023F2印 from the single table 様式23HF02, with no second form table joined.
    ''' </summary>
    Public Function 基023F2印_Print() As Boolean
        Dim rtnCode As Boolean = False
        Dim sql As String = ""

        sql = "select "
        sql += " tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.省令8条 as tb1_省令8条"
        ' Only the H056I–H060I groups, H001 and H010xx are read here, all from tb1, so the tb2_
        ' aliases used by the first two methods do not exist in this result.
        sql += ",tb1.H056I as tb1_H056I"
        sql += ",tb1.H057I as tb1_H057I"
        sql += ",tb1.H058I as tb1_H058I"
        sql += ",tb1.H059I as tb1_H059I"
        sql += ",tb1.H060I as tb1_H060I"
        sql += ",tb1.H001 as tb1_H001"
        sql += ",tb1.H05601 as tb1_H05601"
        sql += ",tb1.H05602 as tb1_H05602"
        sql += ",tb1.H05603 as tb1_H05603"
        sql += ",tb1.H05604 as tb1_H05604"
        sql += ",tb1.H05701 as tb1_H05701"
        sql += ",tb1.H05702 as tb1_H05702"
        sql += ",tb1.H05703 as tb1_H05703"
        sql += ",tb1.H05704 as tb1_H05704"
        sql += ",tb1.H05801 as tb1_H05801"
        sql += ",tb1.H05802 as tb1_H05802"
        sql += ",tb1.H05803 as tb1_H05803"
        sql += ",tb1.H05804 as tb1_H05804"
        sql += ",tb1.H05901 as tb1_H05901"
        sql += ",tb1.H05902 as tb1_H05902"
        sql += ",tb1.H05903 as tb1_H05903"
        sql += ",tb1.H05904 as tb1_H05904"
        sql += ",tb1.H06001 as tb1_H06001"
        sql += ",tb1.H06002 as tb1_H06002"
        sql += ",tb1.H06003 as tb1_H06003"
        sql += ",tb1.H06004 as tb1_H06004"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ", hm1.TNM as hm1_TNM"
        sql += ", hm1.HNM as hm1_HNM"
        sql += ", tm1.TNM as tm1_TNM"
        sql += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        sql += ", jm1.印刷Ｆ as jm1_印刷F"
        sql += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        sql += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        sql += ", gm1.GENGO as gm1_GENGO"
        sql += ", gm1.SDATE as gm1_SDATE"
        sql += ", gm2.GENGO as gm2_GENGO"
        sql += ", gm2.SDATE as gm2_SDATE"
        sql += ", gm3.GENGO as gm3_GENGO"
        sql += ", gm3.SDATE as gm3_SDATE"
        ' The same shifted-month rule: three months back for insurer numbers 1–299, 0 or 999, and
        ' two months back otherwise.
        Dim gﾈﾝｹﾞﾂ_Gap As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        sql += ",'" & gﾈﾝｹﾞﾂ_Gap & "' as stuki"
        ' Without an inner join to a second table, every 様式23HF02 row passing the filters below is
        ' printed.
        sql += " from 様式23HF02 as tb1"
        sql += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sql += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        sql += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        sql += " left join GENGO as gm1 on gm1.SDATE <= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "' AND gm1.EDATE >= '" + gﾈﾝﾄﾞ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm2 on gm2.SDATE <= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "' AND gm2.EDATE >= '" + gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") + "'"
        sql += " left join GENGO as gm3 on gm3.SDATE <= '" + gﾈﾝｹﾞﾂ_Gap.ToString("yyyyMMdd") + "' AND gm3.EDATE >= '" + gﾈﾝｹﾞﾂ_Gap.ToString("yyyyMMdd") + "'"

        sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        sql += " and  tb1.都道府県番号 =  " + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString + " "
        sql += " and  (( " + gikbn1.ToString + " = 0 "
        sql += " and  tb1.保険者番号 =  " + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString + ") "
        sql += " or  ( " + gikbn1.ToString + " = 1 "
        sql += " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' This variant tests Y023F, the same flag as 基023F1印, so selecting an insurer for that
        ' flag enables both.
        sql += " and   (select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1"
        sql += " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"
        sql += ";"

        Try
            ' A True result from PrintExec for 基023F2印 becomes the method's return value.
            If PrintExec("基023F2印", sql) = True Then
                rtnCode = True
            End If
        Catch ex As Exception
            ' Re-raised with the 基023F2印 key prefixed to the message and the original kept as the
            ' inner exception.
            Throw New Exception("基023F2印" + ex.Message, ex)
        End Try

        Return rtnCode
    End Function
#End Region

#End Region

End Class
