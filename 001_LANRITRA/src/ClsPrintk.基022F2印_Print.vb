' Builds one SQL query per report over a fiscal-year form table and passes it to PrintExec
' together with the report name. 基022F2印 and 基022F2続印 read a single table (様式22HF2 or 様式22HF2N),
' while 基022F3印 and 基022F3続印 inner-join 様式22HF3 with 様式22HF32, or their N counterparts. Each query
' picks up the form columns and left-joins the insurer master, prefecture master, status file and
' three era lookups. It then filters on the shared globals gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and gikbn1, which must be set before any of these functions is called. A function
' returns True only when PrintExec does, and it rethrows any exception from that call with the
' report name prefixed.
Imports Microsoft.Reporting.WebForms
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Oracle.ManagedDataAccess.Client

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Partial Public Class ClsPrintk
    Inherits Page

    '基022F2印
    Function 基022F2印_Print() As Boolean
        基022F2印_Print = False

        ' The query is assembled by string concatenation, and every filter value below is inlined
        ' as a literal, so the finished text needs no parameters when it reaches PrintExec.
        Dim strSQL As String
        strSQL = ""
        strSQL = "select "
        '帳票タイトル、出力日時等
        '様式22HF2
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        ' Each output column is renamed with its table alias as a prefix, so tb1.H05601 becomes
        ' tb1_H05601. This keeps same-named columns from different tables apart, such as TNM from
        ' both hm1 and tm1.
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.H056I as tb1_H056I"
        strSQL = strSQL & ",tb1.H057I as tb1_H057I"
        strSQL = strSQL & ",tb1.H058I as tb1_H058I"
        strSQL = strSQL & ",tb1.H059I as tb1_H059I"
        strSQL = strSQL & ",tb1.H060I as tb1_H060I"
        strSQL = strSQL & ",tb1.H001 as tb1_H001"
        strSQL = strSQL & ",tb1.H05601 as tb1_H05601"
        strSQL = strSQL & ",tb1.H05602 as tb1_H05602"
        strSQL = strSQL & ",tb1.H05603 as tb1_H05603"
        strSQL = strSQL & ",tb1.H05604 as tb1_H05604"
        strSQL = strSQL & ",tb1.H05701 as tb1_H05701"
        strSQL = strSQL & ",tb1.H05702 as tb1_H05702"
        strSQL = strSQL & ",tb1.H05703 as tb1_H05703"
        strSQL = strSQL & ",tb1.H05704 as tb1_H05704"
        strSQL = strSQL & ",tb1.H05801 as tb1_H05801"
        strSQL = strSQL & ",tb1.H05802 as tb1_H05802"
        strSQL = strSQL & ",tb1.H05803 as tb1_H05803"
        strSQL = strSQL & ",tb1.H05804 as tb1_H05804"
        strSQL = strSQL & ",tb1.H05901 as tb1_H05901"
        strSQL = strSQL & ",tb1.H05902 as tb1_H05902"
        strSQL = strSQL & ",tb1.H05903 as tb1_H05903"
        strSQL = strSQL & ",tb1.H05904 as tb1_H05904"
        strSQL = strSQL & ",tb1.H06001 as tb1_H06001"
        strSQL = strSQL & ",tb1.H06002 as tb1_H06002"
        strSQL = strSQL & ",tb1.H06003 as tb1_H06003"
        strSQL = strSQL & ",tb1.H06004 as tb1_H06004"
        ' The H010 group with columns 01 to 04 closes the tb1 list in both the F2 and F3 layouts;
        ' only the F2 layout has the H056I–H060I and H001 columns.
        strSQL = strSQL & ",tb1.H01001 as tb1_H01001"
        strSQL = strSQL & ",tb1.H01002 as tb1_H01002"
        strSQL = strSQL & ",tb1.H01003 as tb1_H01003"
        strSQL = strSQL & ",tb1.H01004 as tb1_H01004"
        '保険者マスタ
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        ' hm1 is a left join, so hm1_TNM, hm1_HNM and hm1_hcd are null when no master row matches
        ' the prefecture and insurer pair. The following hm1_hcd column uses oldhcd when it is
        ' positive and otherwise hcd, formatted by FM000 to three digits with no leading space:
        ' oldhcd 0 with hcd 7 gives '007', and oldhcd 12 gives '012'.
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        '都道府県ﾏｽﾀ
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        'その他抽出項目
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' The source column 印刷Ｆ ends in a full-width Ｆ, but the alias jm1_印刷F ends in an ASCII F,
        ' so anything reading the result must use the alias spelling.
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The check time is rendered as 24-hour text, so an afternoon time keeps its hour
        ' (14:05:09 rather than 02:05:09).
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '元号マスタgm1
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        ' Three separate era lookups are selected: gm1 for the year gﾈﾝﾄﾞ, gm2 for gﾈﾝｹﾞﾂ, and gm3
        ' for the base month p_stuki. Each one supplies the era name and its start date.
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        '元号マスタgm2
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        '元号マスタgm3
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        '作表基準月
        Dim p_stuki As Date
        ' And binds tighter than Or, so the test reads (1 <= n <= 299) Or n = 0 Or n = 999 for n =
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Those insurers step gﾈﾝｹﾞﾂ back three months and all others step back two.
        ' For example, with gﾈﾝｹﾞﾂ in month 6, insurer 150 gets month 3 and insurer 300 gets month
        ' 4. IIf evaluates both DateAdd calls before choosing, and DateAdd moves to the month's
        ' last day when the original day does not exist there.
        p_stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' Concatenating a Date uses Visual Basic's default Date-to-String conversion, which
        ' follows the current culture, so the stuki column is text in that form rather than
        ' yyyyMMdd.
        strSQL = strSQL & ",'" & p_stuki & "' as stuki"


        '様式22HF2
        strSQL = strSQL & " from 様式22HF2 as tb1"
        '保険者マスタ
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスタ
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調状況ファイル
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号マスタ
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        ' The era joins have no condition on tb1, so each row is paired with every GENGO row whose
        ' SDATE to EDATE range, inclusive at both ends, contains the yyyyMMdd text. One match
        ' keeps the row count, no match leaves the gm columns null, and overlapping ranges would
        ' multiply rows.
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' gm3 is keyed on p_stuki, so its era can differ from gm2's when the two- or three-month
        ' step crosses an era start date.
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & p_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & p_stuki.ToString("yyyyMMdd") & "'"

        ' gikbn1 is inlined as a number, so the OR collapses to one branch. A value of 0 selects
        ' only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 selects every insurer of the prefecture whose master SEL is
        ' 1, and any other value selects nothing. The last scalar subquery keeps an insurer only
        ' when its Y022F flag for the year is 1; a missing row gives null, which excludes the
        ' insurer. 年度 and NENDO are compared with gﾈﾝﾄﾞ's default string form, not the yyyyMMdd
        ' text used by the era joins.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1)) " & " and  " & " (select Y022F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1"
        ' Sorting by year, prefecture and insurer keeps each insurer's rows together in ascending
        ' code order when gikbn1 = 1 selects several insurers.
        strSQL = strSQL & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"


        strSQL = strSQL & ";"

        ' Only the PrintExec call sits inside the Try; nothing raised while the string was built
        ' above is wrapped.
        Try

            '帳票出力
            If PrintExec("基022F2印", strSQL) = True Then
                基022F2印_Print = True
            End If
            ' Exit Function returns the value already assigned: True after a successful PrintExec,
            ' otherwise the False set on entry.
            Exit Function

        Catch ex As Exception
            ' The report name is joined to the message with no separator, and the original
            ' exception is kept as InnerException so its stack trace survives.
            Throw New Exception("基022F2印" + ex.Message, ex)
        End Try

    End Function

    '基022F2続印
    Function 基022F2続印_Print() As Boolean
        基022F2続印_Print = False

        ' This function has the same query shape as 基022F2印_Print but reads 様式22HF2N and filters
        ' on Y022FN. The four functions share no query code, so a change to a join or filter has
        ' to be repeated in each of them to keep the reports consistent.
        Dim strSQL As String
        strSQL = ""
        strSQL = "select "
        '帳票タイトル、出力日時等
        '様式22HF2N
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.H056I as tb1_H056I"
        strSQL = strSQL & ",tb1.H057I as tb1_H057I"
        strSQL = strSQL & ",tb1.H058I as tb1_H058I"
        strSQL = strSQL & ",tb1.H059I as tb1_H059I"
        strSQL = strSQL & ",tb1.H060I as tb1_H060I"
        strSQL = strSQL & ",tb1.H001 as tb1_H001"
        strSQL = strSQL & ",tb1.H05601 as tb1_H05601"
        strSQL = strSQL & ",tb1.H05602 as tb1_H05602"
        strSQL = strSQL & ",tb1.H05603 as tb1_H05603"
        strSQL = strSQL & ",tb1.H05604 as tb1_H05604"
        strSQL = strSQL & ",tb1.H05701 as tb1_H05701"
        strSQL = strSQL & ",tb1.H05702 as tb1_H05702"
        strSQL = strSQL & ",tb1.H05703 as tb1_H05703"
        strSQL = strSQL & ",tb1.H05704 as tb1_H05704"
        strSQL = strSQL & ",tb1.H05801 as tb1_H05801"
        strSQL = strSQL & ",tb1.H05802 as tb1_H05802"
        strSQL = strSQL & ",tb1.H05803 as tb1_H05803"
        strSQL = strSQL & ",tb1.H05804 as tb1_H05804"
        strSQL = strSQL & ",tb1.H05901 as tb1_H05901"
        strSQL = strSQL & ",tb1.H05902 as tb1_H05902"
        strSQL = strSQL & ",tb1.H05903 as tb1_H05903"
        strSQL = strSQL & ",tb1.H05904 as tb1_H05904"
        strSQL = strSQL & ",tb1.H06001 as tb1_H06001"
        strSQL = strSQL & ",tb1.H06002 as tb1_H06002"
        strSQL = strSQL & ",tb1.H06003 as tb1_H06003"
        strSQL = strSQL & ",tb1.H06004 as tb1_H06004"
        strSQL = strSQL & ",tb1.H01001 as tb1_H01001"
        strSQL = strSQL & ",tb1.H01002 as tb1_H01002"
        strSQL = strSQL & ",tb1.H01003 as tb1_H01003"
        strSQL = strSQL & ",tb1.H01004 as tb1_H01004"
        '保険者マスタ
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        '都道府県ﾏｽﾀ
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        'その他抽出項目
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        ' jm1 comes from a subquery that groups by every column it selects, which removes exact
        ' duplicate 調状況Ｆ rows. The DIV = 'K' test sits in the join condition, so tb1 rows without
        ' a K status row are kept with null jm1 columns. Two K rows that differ in any column
        ' would still produce two output rows.
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '元号マスタgm1
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        '元号マスタgm2
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        '元号マスタgm3
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        '作表基準月
        Dim p_stuki As Date
        ' The base-month rule matches the other functions: insurer 0 or 999 also takes the
        ' three-month step, while any number outside 0, 1 to 299 and 999 takes two.
        p_stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL = strSQL & ",'" & p_stuki & "' as stuki"


        '様式22HF2N
        strSQL = strSQL & " from 様式22HF2N as tb1"
        '保険者マスタ
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスタ
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調状況ファイル
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号マスタ
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        ' p_stuki is formatted as yyyyMMdd here, but it appears in stuki as culture-formatted
        ' text, so the same date has two different text forms in this query.
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & p_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & p_stuki.ToString("yyyyMMdd") & "'"

        ' The filter matches 基022F2印_Print except that the 基様式選択表 flag is Y022FN, so an insurer
        ' can appear in this report without appearing in the non-N one, or the reverse.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1)) " & " and  " & " (select Y022FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1"
        strSQL = strSQL & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"


        strSQL = strSQL & ";"

        ' Only the report name passed to PrintExec differs from the other functions, so it must
        ' match the name PrintExec expects for the N layout.
        Try

            '帳票出力
            If PrintExec("基022F2続印", strSQL) = True Then
                基022F2続印_Print = True
            End If
            Exit Function

        Catch ex As Exception
            ' The 基022F2続印 prefix is what tells callers which of the four reports failed, since
            ' the rest of the message comes unchanged from the inner exception.
            Throw New Exception("基022F2続印" + ex.Message, ex)
        End Try

    End Function

    '基022F3印
    Function 基022F3印_Print() As Boolean
        基022F3印_Print = False

        ' Unlike the F2 reports, this one merges two tables per insurer, 様式22HF3 and 様式22HF32,
        ' into a single result row.
        Dim strSQL As String
        strSQL = ""
        strSQL = "select "
        '帳票タイトル、出力日時等
        '様式22HF3
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        ' The F3 layout replaces the F2 column groups with H071, H078–H081 and H088–H090, each
        ' with columns 01 to 04, followed by the shared H010 group.
        strSQL = strSQL & ",tb1.H07101 as tb1_H07101"
        strSQL = strSQL & ",tb1.H07102 as tb1_H07102"
        strSQL = strSQL & ",tb1.H07103 as tb1_H07103"
        strSQL = strSQL & ",tb1.H07104 as tb1_H07104"
        strSQL = strSQL & ",tb1.H07801 as tb1_H07801"
        strSQL = strSQL & ",tb1.H07802 as tb1_H07802"
        strSQL = strSQL & ",tb1.H07803 as tb1_H07803"
        strSQL = strSQL & ",tb1.H07804 as tb1_H07804"
        strSQL = strSQL & ",tb1.H07901 as tb1_H07901"
        strSQL = strSQL & ",tb1.H07902 as tb1_H07902"
        strSQL = strSQL & ",tb1.H07903 as tb1_H07903"
        strSQL = strSQL & ",tb1.H07904 as tb1_H07904"
        strSQL = strSQL & ",tb1.H08001 as tb1_H08001"
        strSQL = strSQL & ",tb1.H08002 as tb1_H08002"
        strSQL = strSQL & ",tb1.H08003 as tb1_H08003"
        strSQL = strSQL & ",tb1.H08004 as tb1_H08004"
        strSQL = strSQL & ",tb1.H08101 as tb1_H08101"
        strSQL = strSQL & ",tb1.H08102 as tb1_H08102"
        strSQL = strSQL & ",tb1.H08103 as tb1_H08103"
        strSQL = strSQL & ",tb1.H08104 as tb1_H08104"
        strSQL = strSQL & ",tb1.H08801 as tb1_H08801"
        strSQL = strSQL & ",tb1.H08802 as tb1_H08802"
        strSQL = strSQL & ",tb1.H08803 as tb1_H08803"
        strSQL = strSQL & ",tb1.H08804 as tb1_H08804"
        strSQL = strSQL & ",tb1.H08901 as tb1_H08901"
        strSQL = strSQL & ",tb1.H08902 as tb1_H08902"
        strSQL = strSQL & ",tb1.H08903 as tb1_H08903"
        strSQL = strSQL & ",tb1.H08904 as tb1_H08904"
        strSQL = strSQL & ",tb1.H09001 as tb1_H09001"
        strSQL = strSQL & ",tb1.H09002 as tb1_H09002"
        strSQL = strSQL & ",tb1.H09003 as tb1_H09003"
        strSQL = strSQL & ",tb1.H09004 as tb1_H09004"
        strSQL = strSQL & ",tb1.H01001 as tb1_H01001"
        strSQL = strSQL & ",tb1.H01002 as tb1_H01002"
        strSQL = strSQL & ",tb1.H01003 as tb1_H01003"
        strSQL = strSQL & ",tb1.H01004 as tb1_H01004"
        '様式22HF32
        strSQL = strSQL & ",tb2.H09101 as tb2_H09101"
        strSQL = strSQL & ",tb2.H09102 as tb2_H09102"
        strSQL = strSQL & ",tb2.H09103 as tb2_H09103"
        strSQL = strSQL & ",tb2.H09104 as tb2_H09104"
        strSQL = strSQL & ",tb2.H09801 as tb2_H09801"
        strSQL = strSQL & ",tb2.H09802 as tb2_H09802"
        strSQL = strSQL & ",tb2.H09803 as tb2_H09803"
        strSQL = strSQL & ",tb2.H09804 as tb2_H09804"
        strSQL = strSQL & ",tb2.H09901 as tb2_H09901"
        strSQL = strSQL & ",tb2.H09902 as tb2_H09902"
        strSQL = strSQL & ",tb2.H09903 as tb2_H09903"
        strSQL = strSQL & ",tb2.H09904 as tb2_H09904"
        strSQL = strSQL & ",tb2.H10001 as tb2_H10001"
        strSQL = strSQL & ",tb2.H10002 as tb2_H10002"
        strSQL = strSQL & ",tb2.H10003 as tb2_H10003"
        strSQL = strSQL & ",tb2.H10004 as tb2_H10004"
        strSQL = strSQL & ",tb2.H10101 as tb2_H10101"
        strSQL = strSQL & ",tb2.H10102 as tb2_H10102"
        strSQL = strSQL & ",tb2.H10103 as tb2_H10103"
        strSQL = strSQL & ",tb2.H10104 as tb2_H10104"
        strSQL = strSQL & ",tb2.H10801 as tb2_H10801"
        strSQL = strSQL & ",tb2.H10802 as tb2_H10802"
        strSQL = strSQL & ",tb2.H10803 as tb2_H10803"
        strSQL = strSQL & ",tb2.H10804 as tb2_H10804"
        strSQL = strSQL & ",tb2.H10901 as tb2_H10901"
        strSQL = strSQL & ",tb2.H10902 as tb2_H10902"
        strSQL = strSQL & ",tb2.H10903 as tb2_H10903"
        strSQL = strSQL & ",tb2.H10904 as tb2_H10904"
        strSQL = strSQL & ",tb2.H11001 as tb2_H11001"
        strSQL = strSQL & ",tb2.H11002 as tb2_H11002"
        strSQL = strSQL & ",tb2.H11003 as tb2_H11003"
        strSQL = strSQL & ",tb2.H11004 as tb2_H11004"
        '保険者マスタ
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        '都道府県ﾏｽﾀ
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        'その他抽出項目
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '元号マスタgm1
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        '元号マスタgm2
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        '元号マスタgm3
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        '作表基準月
        Dim p_stuki As Date
        p_stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL = strSQL & ",'" & p_stuki & "' as stuki"


        '様式22HF3
        strSQL = strSQL & " from 様式22HF3 as tb1"
        '様式22HF32
        strSQL = strSQL & " inner join 様式22HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        '保険者マスタ
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスタ
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調状況ファイル
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号マスタ
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & p_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & p_stuki.ToString("yyyyMMdd") & "'"

        ' tb2 is an inner join on year, prefecture and insurer, so an insurer with a 様式22HF3 row
        ' but no 様式22HF32 row is dropped, unlike with the left-joined masters. The selection flag
        ' is Y022F, the same one 基022F2印 uses, so both reports cover the same insurers.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1)) " & " and  " & " (select Y022F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1"
        strSQL = strSQL & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"


        strSQL = strSQL & ";"

        Try

            '帳票出力
            If PrintExec("基022F3印", strSQL) = True Then
                基022F3印_Print = True
            End If
            ' As in the other functions, the result reflects only PrintExec's return value; an
            ' empty result set is not treated as failure here.
            Exit Function

        Catch ex As Exception
            ' The prefix names this report, since the four functions would otherwise raise
            ' identical messages for identical failures.
            Throw New Exception("基022F3印" + ex.Message, ex)
        End Try

    End Function

    '基022F3続印
    Function 基022F3続印_Print() As Boolean
        基022F3続印_Print = False

        ' This mirrors 基022F3印_Print over the N tables 様式22HF3N and 様式22HF32N, filtered on Y022FN.
        Dim strSQL As String
        strSQL = ""
        strSQL = "select "
        '帳票タイトル、出力日時等
        '様式22HF3N
        strSQL = strSQL & " tb1.年度 as tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        strSQL = strSQL & ",tb1.H07101 as tb1_H07101"
        strSQL = strSQL & ",tb1.H07102 as tb1_H07102"
        strSQL = strSQL & ",tb1.H07103 as tb1_H07103"
        strSQL = strSQL & ",tb1.H07104 as tb1_H07104"
        strSQL = strSQL & ",tb1.H07801 as tb1_H07801"
        strSQL = strSQL & ",tb1.H07802 as tb1_H07802"
        strSQL = strSQL & ",tb1.H07803 as tb1_H07803"
        strSQL = strSQL & ",tb1.H07804 as tb1_H07804"
        strSQL = strSQL & ",tb1.H07901 as tb1_H07901"
        strSQL = strSQL & ",tb1.H07902 as tb1_H07902"
        strSQL = strSQL & ",tb1.H07903 as tb1_H07903"
        strSQL = strSQL & ",tb1.H07904 as tb1_H07904"
        strSQL = strSQL & ",tb1.H08001 as tb1_H08001"
        strSQL = strSQL & ",tb1.H08002 as tb1_H08002"
        strSQL = strSQL & ",tb1.H08003 as tb1_H08003"
        strSQL = strSQL & ",tb1.H08004 as tb1_H08004"
        strSQL = strSQL & ",tb1.H08101 as tb1_H08101"
        strSQL = strSQL & ",tb1.H08102 as tb1_H08102"
        strSQL = strSQL & ",tb1.H08103 as tb1_H08103"
        strSQL = strSQL & ",tb1.H08104 as tb1_H08104"
        strSQL = strSQL & ",tb1.H08801 as tb1_H08801"
        strSQL = strSQL & ",tb1.H08802 as tb1_H08802"
        strSQL = strSQL & ",tb1.H08803 as tb1_H08803"
        strSQL = strSQL & ",tb1.H08804 as tb1_H08804"
        strSQL = strSQL & ",tb1.H08901 as tb1_H08901"
        strSQL = strSQL & ",tb1.H08902 as tb1_H08902"
        strSQL = strSQL & ",tb1.H08903 as tb1_H08903"
        strSQL = strSQL & ",tb1.H08904 as tb1_H08904"
        strSQL = strSQL & ",tb1.H09001 as tb1_H09001"
        strSQL = strSQL & ",tb1.H09002 as tb1_H09002"
        strSQL = strSQL & ",tb1.H09003 as tb1_H09003"
        strSQL = strSQL & ",tb1.H09004 as tb1_H09004"
        strSQL = strSQL & ",tb1.H01001 as tb1_H01001"
        strSQL = strSQL & ",tb1.H01002 as tb1_H01002"
        strSQL = strSQL & ",tb1.H01003 as tb1_H01003"
        strSQL = strSQL & ",tb1.H01004 as tb1_H01004"
        '様式22HF32N
        strSQL = strSQL & ",tb2.H09101 as tb2_H09101"
        strSQL = strSQL & ",tb2.H09102 as tb2_H09102"
        strSQL = strSQL & ",tb2.H09103 as tb2_H09103"
        strSQL = strSQL & ",tb2.H09104 as tb2_H09104"
        strSQL = strSQL & ",tb2.H09801 as tb2_H09801"
        strSQL = strSQL & ",tb2.H09802 as tb2_H09802"
        strSQL = strSQL & ",tb2.H09803 as tb2_H09803"
        strSQL = strSQL & ",tb2.H09804 as tb2_H09804"
        strSQL = strSQL & ",tb2.H09901 as tb2_H09901"
        strSQL = strSQL & ",tb2.H09902 as tb2_H09902"
        strSQL = strSQL & ",tb2.H09903 as tb2_H09903"
        strSQL = strSQL & ",tb2.H09904 as tb2_H09904"
        strSQL = strSQL & ",tb2.H10001 as tb2_H10001"
        strSQL = strSQL & ",tb2.H10002 as tb2_H10002"
        strSQL = strSQL & ",tb2.H10003 as tb2_H10003"
        strSQL = strSQL & ",tb2.H10004 as tb2_H10004"
        strSQL = strSQL & ",tb2.H10101 as tb2_H10101"
        strSQL = strSQL & ",tb2.H10102 as tb2_H10102"
        strSQL = strSQL & ",tb2.H10103 as tb2_H10103"
        strSQL = strSQL & ",tb2.H10104 as tb2_H10104"
        strSQL = strSQL & ",tb2.H10801 as tb2_H10801"
        strSQL = strSQL & ",tb2.H10802 as tb2_H10802"
        strSQL = strSQL & ",tb2.H10803 as tb2_H10803"
        strSQL = strSQL & ",tb2.H10804 as tb2_H10804"
        strSQL = strSQL & ",tb2.H10901 as tb2_H10901"
        strSQL = strSQL & ",tb2.H10902 as tb2_H10902"
        strSQL = strSQL & ",tb2.H10903 as tb2_H10903"
        strSQL = strSQL & ",tb2.H10904 as tb2_H10904"
        strSQL = strSQL & ",tb2.H11001 as tb2_H11001"
        strSQL = strSQL & ",tb2.H11002 as tb2_H11002"
        strSQL = strSQL & ",tb2.H11003 as tb2_H11003"
        strSQL = strSQL & ",tb2.H11004 as tb2_H11004"
        '保険者マスタ
        strSQL = strSQL & ", hm1.TNM as hm1_TNM"
        strSQL = strSQL & ", hm1.HNM as hm1_HNM"
        '都道府県ﾏｽﾀ
        strSQL = strSQL & ", tm1.TNM as tm1_TNM"
        'その他抽出項目
        strSQL = strSQL & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        strSQL = strSQL & ", jm1.印刷Ｆ as jm1_印刷F"
        strSQL = strSQL & ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        strSQL = strSQL & ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        '元号マスタgm1
        strSQL = strSQL & ", gm1.GENGO as gm1_GENGO"
        strSQL = strSQL & ", gm1.SDATE as gm1_SDATE"
        '元号マスタgm2
        strSQL = strSQL & ", gm2.GENGO as gm2_GENGO"
        strSQL = strSQL & ", gm2.SDATE as gm2_SDATE"
        '元号マスタgm3
        strSQL = strSQL & ", gm3.GENGO as gm3_GENGO"
        strSQL = strSQL & ", gm3.SDATE as gm3_SDATE"
        '作表基準月
        Dim p_stuki As Date
        p_stuki = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        strSQL = strSQL & ",'" & p_stuki & "' as stuki"


        '様式22HF3N
        strSQL = strSQL & " from 様式22HF3N as tb1"
        '様式22HF32N
        strSQL = strSQL & " inner join 様式22HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        '保険者マスタ
        strSQL = strSQL & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        '都道府県マスタ
        strSQL = strSQL & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        '調状況ファイル
        strSQL = strSQL & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        '元号マスタ
        strSQL = strSQL & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        strSQL = strSQL & " left join GENGO as gm3 on gm3.SDATE <= '" & p_stuki.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & p_stuki.ToString("yyyyMMdd") & "'"

        ' The inner join on 様式22HF32N drops insurers in the same way as in 基022F3印, and the Y022FN
        ' flag decides inclusion, as in 基022F2続印.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1)) " & " and  " & " (select Y022FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号) " & " = 1"
        strSQL = strSQL & " ORDER BY  tb1.年度 ASC,tb1.都道府県番号 ASC,tb1.保険者番号 ASC"


        strSQL = strSQL & ";"

        Try

            '帳票出力
            If PrintExec("基022F3続印", strSQL) = True Then
                基022F3続印_Print = True
            End If
            ' True is returned only when PrintExec reports success for 基022F3続印; otherwise the
            ' False set on entry stands.
            Exit Function

        Catch ex As Exception
            ' The exception is rethrown with the report name prefixed, so a failure is never
            ' reported as a plain False result.
            Throw New Exception("基022F3続印" + ex.Message, ex)
        End Try

    End Function

End Class
