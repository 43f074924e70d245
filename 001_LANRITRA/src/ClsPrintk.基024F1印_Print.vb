' Builds one SQL query that gathers the 基024F1印 print data for the selected year, prefecture and
' insurer scope, then hands it to PrintExec under that report key. Three form tables, tb1, tb2 and
' tb3, are inner-joined on year, prefecture number and insurer number, so an insurer appears only
' when it has a row in all three. Master, status and era tables are left-joined to add names,
' check information and era labels without dropping rows. The filters come from values such as
' gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1, which are only read here and must
' already hold the current selection. The function returns True only when PrintExec reports
' success.
Imports CHKIB.common
Imports CHKIB.common.ConstCls
Imports CHKIB.ClsSession

Imports System.Web.UI.WebControls
Imports Microsoft.Reporting.WebForms


Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    '共通

#Region "基様式（訪問 入所者）"
    '*******************************************************************************
    '　　関数名　　　　：基024F1印_Print                                  
    '　　処理概要　　　：基024F1印刷                                          
    '                                                                                    
    Public Function 基024F1印_Print() As Boolean
        基024F1印_Print = False

        ' Holds a month two or three months before gﾈﾝｹﾞﾂ; it is used both as a returned column
        ' and for a third era lookup.
        Dim stuki As Date       'ADD 2023/03/14
        ' The query is built by appending to this string. Every column is aliased as table prefix,
        ' underscore and column name, so columns with the same name in tb1, tb2 and tb3 stay
        ' distinct in the result.
        Dim str As String = ""      ''/*UPD 2023/03/17*/
        str = "select "


        ' Key columns from tb1 come first; the same three key columns also drive every join and
        ' the WHERE clause below.
        str &= " tb1.年度 as tb1_年度"
        str &= ",tb1.都道府県番号 as tb1_都道府県番号"
        str &= ",tb1.保険者番号 as tb1_保険者番号"
        str &= ",tb1.省令8条 as tb1_省令8条"
        str &= ",tb1.H011I as tb1_H011I"
        str &= ",tb1.H012I as tb1_H012I"
        str &= ",tb1.H013I as tb1_H013I"
        str &= ",tb1.H014I as tb1_H014I"
        str &= ",tb1.H015I as tb1_H015I"
        str &= ",tb1.H016I as tb1_H016I"
        str &= ",tb1.H017I as tb1_H017I"
        str &= ",tb1.H018I as tb1_H018I"
        str &= ",tb1.H019I as tb1_H019I"
        str &= ",tb1.H020I as tb1_H020I"
        str &= ",tb1.H022I as tb1_H022I"
        str &= ",tb1.H02201 as tb1_H02201"
        str &= ",tb1.H02202 as tb1_H02202"
        str &= ",tb1.H02203 as tb1_H02203"
        str &= ",tb1.H02204 as tb1_H02204"
        str &= ",tb1.H04101 as tb1_H04101"
        str &= ",tb1.H04102 as tb1_H04102"
        str &= ",tb1.H04103 as tb1_H04103"
        str &= ",tb1.H04104 as tb1_H04104"
        str &= ",tb1.H01101 as tb1_H01101"
        str &= ",tb1.H01102 as tb1_H01102"
        str &= ",tb1.H01103 as tb1_H01103"
        str &= ",tb1.H01104 as tb1_H01104"
        str &= ",tb1.H01201 as tb1_H01201"
        str &= ",tb1.H01202 as tb1_H01202"
        str &= ",tb1.H01203 as tb1_H01203"
        str &= ",tb1.H01204 as tb1_H01204"
        str &= ",tb1.H01301 as tb1_H01301"
        str &= ",tb1.H01302 as tb1_H01302"
        str &= ",tb1.H01303 as tb1_H01303"
        str &= ",tb1.H01304 as tb1_H01304"
        str &= ",tb1.H01401 as tb1_H01401"
        str &= ",tb1.H01402 as tb1_H01402"
        str &= ",tb1.H01403 as tb1_H01403"
        str &= ",tb1.H01404 as tb1_H01404"
        str &= ",tb1.H01501 as tb1_H01501"
        str &= ",tb1.H01502 as tb1_H01502"
        str &= ",tb1.H01503 as tb1_H01503"
        str &= ",tb1.H01504 as tb1_H01504"
        str &= ",tb1.H01601 as tb1_H01601"
        str &= ",tb1.H01602 as tb1_H01602"
        str &= ",tb1.H01603 as tb1_H01603"
        str &= ",tb1.H01604 as tb1_H01604"
        str &= ",tb1.H01701 as tb1_H01701"
        str &= ",tb1.H01702 as tb1_H01702"
        str &= ",tb1.H01703 as tb1_H01703"
        str &= ",tb1.H01704 as tb1_H01704"
        str &= ",tb1.H01801 as tb1_H01801"
        str &= ",tb1.H01802 as tb1_H01802"
        str &= ",tb1.H01803 as tb1_H01803"
        str &= ",tb1.H01804 as tb1_H01804"
        str &= ",tb1.H01901 as tb1_H01901"
        str &= ",tb1.H01902 as tb1_H01902"
        str &= ",tb1.H01903 as tb1_H01903"
        str &= ",tb1.H01904 as tb1_H01904"
        str &= ",tb1.H02001 as tb1_H02001"
        str &= ",tb1.H02002 as tb1_H02002"
        str &= ",tb1.H02003 as tb1_H02003"
        str &= ",tb1.H02004 as tb1_H02004"
        '2022/12 ADD
        str &= ",tb1.H01001 as tb1_H01001"
        ' Another set of four tb1 columns, appended after the other tb1 sets but before any tb2
        ' columns.
        str &= ",tb1.H01002 as tb1_H01002"
        str &= ",tb1.H01003 as tb1_H01003"
        str &= ",tb1.H01004 as tb1_H01004"

        '2024/04 add start
        str &= ",tb2.H024I as tb2_H024I"
        ' tb2 columns, read from 様式24HF012, which is joined to tb1 on the same year, prefecture
        ' and insurer key.
        str &= ",tb2.H023I as tb2_H023I"
        str &= ",tb2.H025I as tb2_H025I"
        str &= ",tb2.H026I as tb2_H026I"
        str &= ",tb2.H053I as tb2_H053I"
        str &= ",tb2.H063I as tb2_H063I"
        str &= ",tb2.H064I as tb2_H064I"
        str &= ",tb2.H054I as tb2_H054I"
        str &= ",tb2.H055I as tb2_H055I"
        str &= ",tb2.H065I as tb2_H065I"
        str &= ",tb2.H066I as tb2_H066I"
        str &= ",tb2.H056I as tb2_H056I"
        str &= ",tb2.H057I as tb2_H057I"
        str &= ",tb2.H058I as tb2_H058I"
        str &= ",tb2.H059I as tb2_H059I"
        str &= ",tb2.H060I as tb2_H060I"
        str &= ",tb2.H02301 as tb2_H02301"
        str &= ",tb2.H02302 as tb2_H02302"
        str &= ",tb2.H02303 as tb2_H02303"
        str &= ",tb2.H02304 as tb2_H02304"
        str &= ",tb2.H02401 as tb2_H02401"
        str &= ",tb2.H02402 as tb2_H02402"
        str &= ",tb2.H02403 as tb2_H02403"
        str &= ",tb2.H02404 as tb2_H02404"
        str &= ",tb2.H02501 as tb2_H02501"
        str &= ",tb2.H02502 as tb2_H02502"
        str &= ",tb2.H02503 as tb2_H02503"
        str &= ",tb2.H02504 as tb2_H02504"
        str &= ",tb2.H02601 as tb2_H02601"
        str &= ",tb2.H02602 as tb2_H02602"
        str &= ",tb2.H02603 as tb2_H02603"
        str &= ",tb2.H02604 as tb2_H02604"
        str &= ",tb2.H05301 as tb2_H05301"
        str &= ",tb2.H05302 as tb2_H05302"
        str &= ",tb2.H05303 as tb2_H05303"
        str &= ",tb2.H05304 as tb2_H05304"
        str &= ",tb2.H06301 as tb2_H06301"
        str &= ",tb2.H06302 as tb2_H06302"
        str &= ",tb2.H06303 as tb2_H06303"
        str &= ",tb2.H06304 as tb2_H06304"
        str &= ",tb2.H05401 as tb2_H05401"
        str &= ",tb2.H05402 as tb2_H05402"
        str &= ",tb2.H05403 as tb2_H05403"
        str &= ",tb2.H05404 as tb2_H05404"
        str &= ",tb2.H06401 as tb2_H06401"
        str &= ",tb2.H06402 as tb2_H06402"
        str &= ",tb2.H06403 as tb2_H06403"
        str &= ",tb2.H06404 as tb2_H06404"
        str &= ",tb2.H05501 as tb2_H05501"
        str &= ",tb2.H05502 as tb2_H05502"
        str &= ",tb2.H05503 as tb2_H05503"
        str &= ",tb2.H05504 as tb2_H05504"
        str &= ",tb2.H06501 as tb2_H06501"
        str &= ",tb2.H06502 as tb2_H06502"
        str &= ",tb2.H06503 as tb2_H06503"
        str &= ",tb2.H06504 as tb2_H06504"
        str &= ",tb2.H05601 as tb2_H05601"
        str &= ",tb2.H05602 as tb2_H05602"
        str &= ",tb2.H05603 as tb2_H05603"
        str &= ",tb2.H05604 as tb2_H05604"
        str &= ",tb2.H06601 as tb2_H06601"
        str &= ",tb2.H06602 as tb2_H06602"
        str &= ",tb2.H06603 as tb2_H06603"
        str &= ",tb2.H06604 as tb2_H06604"
        str &= ",tb2.H05701 as tb2_H05701"
        str &= ",tb2.H05702 as tb2_H05702"
        str &= ",tb2.H05703 as tb2_H05703"
        str &= ",tb2.H05704 as tb2_H05704"
        str &= ",tb2.H05801 as tb2_H05801"
        str &= ",tb2.H05802 as tb2_H05802"
        str &= ",tb2.H05803 as tb2_H05803"
        str &= ",tb2.H05804 as tb2_H05804"
        str &= ",tb2.H05901 as tb2_H05901"
        str &= ",tb2.H05902 as tb2_H05902"
        str &= ",tb2.H05903 as tb2_H05903"
        str &= ",tb2.H05904 as tb2_H05904"
        str &= ",tb2.H06001 as tb2_H06001"
        str &= ",tb2.H06002 as tb2_H06002"
        str &= ",tb2.H06003 as tb2_H06003"
        str &= ",tb2.H06004 as tb2_H06004"

        ' tb3 columns, read from 様式24HF013 under the same key rule as tb2.
        str &= ",tb3.H093I as tb3_H093I"
        str &= ",tb3.H094I as tb3_H094I"
        str &= ",tb3.H095I as tb3_H095I"
        str &= ",tb3.H096I as tb3_H096I"
        str &= ",tb3.H113I as tb3_H113I"
        str &= ",tb3.H114I as tb3_H114I"
        str &= ",tb3.H115I as tb3_H115I"
        str &= ",tb3.H116I as tb3_H116I"
        str &= ",tb3.H037I as tb3_H037I"
        str &= ",tb3.H038I as tb3_H038I"
        str &= ",tb3.H039I as tb3_H039I"
        str &= ",tb3.H040I as tb3_H040I"
        str &= ",tb3.H077I as tb3_H077I"
        str &= ",tb3.H078I as tb3_H078I"
        str &= ",tb3.H079I as tb3_H079I"
        str &= ",tb3.H080I as tb3_H080I"
        str &= ",tb3.H09301 as tb3_H09301"
        str &= ",tb3.H09302 as tb3_H09302"
        str &= ",tb3.H09303 as tb3_H09303"
        str &= ",tb3.H09304 as tb3_H09304"
        str &= ",tb3.H11301 as tb3_H11301"
        str &= ",tb3.H11302 as tb3_H11302"
        str &= ",tb3.H11303 as tb3_H11303"
        str &= ",tb3.H11304 as tb3_H11304"
        str &= ",tb3.H09401 as tb3_H09401"
        str &= ",tb3.H09402 as tb3_H09402"
        str &= ",tb3.H09403 as tb3_H09403"
        str &= ",tb3.H09404 as tb3_H09404"
        str &= ",tb3.H11401 as tb3_H11401"
        str &= ",tb3.H11402 as tb3_H11402"
        str &= ",tb3.H11403 as tb3_H11403"
        str &= ",tb3.H11404 as tb3_H11404"
        str &= ",tb3.H09501 as tb3_H09501"
        str &= ",tb3.H09502 as tb3_H09502"
        str &= ",tb3.H09503 as tb3_H09503"
        str &= ",tb3.H09504 as tb3_H09504"
        str &= ",tb3.H11501 as tb3_H11501"
        str &= ",tb3.H11502 as tb3_H11502"
        str &= ",tb3.H11503 as tb3_H11503"
        str &= ",tb3.H11504 as tb3_H11504"
        str &= ",tb3.H09601 as tb3_H09601"
        str &= ",tb3.H09602 as tb3_H09602"
        str &= ",tb3.H09603 as tb3_H09603"
        str &= ",tb3.H09604 as tb3_H09604"
        str &= ",tb3.H11601 as tb3_H11601"
        str &= ",tb3.H11602 as tb3_H11602"
        str &= ",tb3.H11603 as tb3_H11603"
        str &= ",tb3.H11604 as tb3_H11604"
        str &= ",tb3.H03701 as tb3_H03701"
        str &= ",tb3.H03702 as tb3_H03702"
        str &= ",tb3.H03703 as tb3_H03703"
        str &= ",tb3.H03704 as tb3_H03704"
        str &= ",tb3.H03801 as tb3_H03801"
        str &= ",tb3.H03802 as tb3_H03802"
        str &= ",tb3.H03803 as tb3_H03803"
        str &= ",tb3.H03804 as tb3_H03804"
        str &= ",tb3.H03901 as tb3_H03901"
        str &= ",tb3.H03902 as tb3_H03902"
        str &= ",tb3.H03903 as tb3_H03903"
        str &= ",tb3.H03904 as tb3_H03904"
        str &= ",tb3.H04001 as tb3_H04001"
        str &= ",tb3.H04002 as tb3_H04002"
        str &= ",tb3.H04003 as tb3_H04003"
        str &= ",tb3.H04004 as tb3_H04004"
        str &= ",tb3.H07701 as tb3_H07701"
        str &= ",tb3.H07702 as tb3_H07702"
        str &= ",tb3.H07703 as tb3_H07703"
        str &= ",tb3.H07704 as tb3_H07704"
        str &= ",tb3.H07801 as tb3_H07801"
        str &= ",tb3.H07802 as tb3_H07802"
        str &= ",tb3.H07803 as tb3_H07803"
        str &= ",tb3.H07804 as tb3_H07804"
        str &= ",tb3.H07901 as tb3_H07901"
        str &= ",tb3.H07902 as tb3_H07902"
        str &= ",tb3.H07903 as tb3_H07903"
        str &= ",tb3.H07904 as tb3_H07904"
        str &= ",tb3.H08001 as tb3_H08001"
        str &= ",tb3.H08002 as tb3_H08002"
        str &= ",tb3.H08003 as tb3_H08003"
        str &= ",tb3.H08004 as tb3_H08004"

        ' Names from the insurer and prefecture masters; because these are left joins, a missing
        ' master row gives nulls here rather than dropping the insurer.
        str &= ", hm1.TNM as hm1_TNM"
        str &= ", hm1.HNM as hm1_HNM"
        str &= ", tm1.TNM as tm1_TNM"
        ' Shows the old insurer code when it is positive, otherwise the current one, zero-padded
        ' to three digits; for example oldhcd 0 with hcd 7 gives "007", and oldhcd 12 gives "012".
        str &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' Print flag and check date from the status subquery jm1; these are null when no status
        ' row matches.
        str &= ", jm1.印刷Ｆ as jm1_印刷F"
        str &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is converted to text as hours, minutes and seconds on a 24-hour clock.
        str &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' Era name and start date for gﾈﾝﾄﾞ (gm1) and for gﾈﾝｹﾞﾂ (gm2), one lookup per date.
        str &= ", gm1.GENGO as gm1_GENGO"
        str &= ", gm1.SDATE as gm1_SDATE"
        str &= ", gm2.GENGO as gm2_GENGO"
        str &= ", gm2.SDATE as gm2_SDATE"
        'ADD 2023/03/14 STR-----
        str &= ", gm3.GENGO as gm3_GENGO"
        str &= ", gm3.SDATE as gm3_SDATE"
        ' Insurer numbers 0, 1 to 299 and 999 step back three months; every other number steps
        ' back two. For example, with gﾈﾝｹﾞﾂ in month 6, insurer 150 gets month 3 and insurer 300
        ' gets month 4. IIf evaluates both DateAdd calls and returns an Object, which is converted
        ' to Date on assignment.
        stuki = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is embedded as a quoted literal using Visual Basic's default Date-to-String
        ' conversion. Its text therefore follows the current culture, unlike the yyyyMMdd form
        ' used in the era joins.
        str &= ",'" & stuki & "' as stuki"
        'ADD 2023/03/14 END-----

        str &= " from 様式24HF01 as tb1"
        '2024/04 add start
        str &= " inner join 様式24HF012 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' Because these are inner joins, an insurer missing from 様式24HF012 or 様式24HF013 is left
        ' out of the output entirely.
        str &= " inner join 様式24HF013 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        '2024/04 add end
        str &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        ' Prefecture master is matched on prefecture number only, so every row for the same
        ' prefecture gets the same name.
        str &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The derived table groups by all of its columns, which folds exactly repeated status rows
        ' into one. DIV='K' sits in the ON clause, so a non-K status only leaves the jm1 columns
        ' null and does not remove the tb1 row.
        str &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' Era ranges are compared as yyyyMMdd strings, which sort in date order. gm1 picks the era
        ' whose SDATE to EDATE range contains gﾈﾝﾄﾞ, and a date outside every range leaves the gm1
        ' columns null.
        str &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        str &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' Same era lookup for the shifted month stuki, formatted as yyyyMMdd here.
        str &= " left join GENGO as gm3 on gm3.SDATE <= '" & stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & stuki.ToString("yyyyMMdd") & "'" 'ADD 2023/03/14


        ' The values are embedded as literals, so the database evaluates a test such as "0 = 0".
        ' When gikbn1 is 0, only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is taken; when it is 1, every insurer
        ' whose master SEL is 1 is taken. Any other value matches nothing. Each insurer must also
        ' have Y024F = 1 in 基様式選択表 for the year. If that row is missing, the subquery yields null
        ' and the insurer is excluded.
        str &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'   " _
            & "and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & "   " _
            & "and   " _
            & "(" _
            & "( " & gikbn1.ToString & " = 0 " _
            & "  and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
            & "  or  " _
            & "( " & gikbn1.ToString & " = 1   and   " _
            & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))" _
            & "   and    " _
            & "(select Y024F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1" _
            & "   and   tb1.年度 = tb3.年度   and   tb1.都道府県番号 = tb3.都道府県番号   and   tb1.保険者番号 = tb3.保険者番号"

        ' Rows come back in ascending insurer number.
        str &= " ORDER BY tb1.保険者番号 "
        str &= ";"

        ' Any exception from PrintExec is caught and rethrown with the report key prepended.
        Try
            ' If PrintExec returns False without throwing, the function keeps its initial False.
            If PrintExec("基024F1印", str) Then
                基024F1印_Print = True
            End If
        Catch ex As Exception
            ' The report key is joined directly to the original message with no separator. The
            ' original exception is kept as InnerException, so its stack trace is preserved.
            Throw New Exception("基024F1印" + ex.Message, ex)
        End Try
    End Function
#End Region
End Class
