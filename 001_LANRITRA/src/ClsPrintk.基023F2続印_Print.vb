' Three print entry points each build one SQL text and hand it, with a report name, to PrintExec.
' The query reads a form table for the year in gﾈﾝﾄﾞ and the prefecture in gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, and
' adds insurer and prefecture names from the masters, a status row from 調状況Ｆ and three GENGO rows.
' The methods keep no state of their own, but they read the same class-level values, so those
' values must be set before any of them is called. The three methods differ only in the source
' table, the 基様式選択表 column that gates each insurer, and the report name.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

#Region "変数"
#End Region
    ''' <summary>
    ''' Reads 様式23HF02N, gates insurers on Y023FN and prints under 基023F2続印. The function's own
    ''' return value stays at its default False unless PrintExec returns True.
    ''' </summary>
    Public Function 基023F2続印_Print() As Boolean
        Dim rtn As Boolean
        rtn = False
        Dim WW_SQL As String
        WW_SQL = ""
        WW_SQL = "select "
        ' Each column is aliased with its table prefix, so columns with the same name from
        ' different joins, such as hm1.TNM and tm1.TNM, stay distinct in the result set.
        WW_SQL &= " tb1.年度 as tb1_年度"
        WW_SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        WW_SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        WW_SQL &= ",tb1.省令8条 as tb1_省令8条"
        WW_SQL &= ",tb1.H056I as tb1_H056I"
        WW_SQL &= ",tb1.H057I as tb1_H057I"
        WW_SQL &= ",tb1.H058I as tb1_H058I"
        WW_SQL &= ",tb1.H059I as tb1_H059I"
        WW_SQL &= ",tb1.H060I as tb1_H060I"
        WW_SQL &= ",tb1.H001 as tb1_H001"
        WW_SQL &= ",tb1.H05601 as tb1_H05601"
        WW_SQL &= ",tb1.H05602 as tb1_H05602"
        WW_SQL &= ",tb1.H05603 as tb1_H05603"
        WW_SQL &= ",tb1.H05604 as tb1_H05604"
        WW_SQL &= ",tb1.H05701 as tb1_H05701"
        WW_SQL &= ",tb1.H05702 as tb1_H05702"
        WW_SQL &= ",tb1.H05703 as tb1_H05703"
        WW_SQL &= ",tb1.H05704 as tb1_H05704"
        WW_SQL &= ",tb1.H05801 as tb1_H05801"
        WW_SQL &= ",tb1.H05802 as tb1_H05802"
        WW_SQL &= ",tb1.H05803 as tb1_H05803"
        WW_SQL &= ",tb1.H05804 as tb1_H05804"
        WW_SQL &= ",tb1.H05901 as tb1_H05901"
        WW_SQL &= ",tb1.H05902 as tb1_H05902"
        WW_SQL &= ",tb1.H05903 as tb1_H05903"
        WW_SQL &= ",tb1.H05904 as tb1_H05904"
        WW_SQL &= ",tb1.H06001 as tb1_H06001"
        WW_SQL &= ",tb1.H06002 as tb1_H06002"
        WW_SQL &= ",tb1.H06003 as tb1_H06003"
        WW_SQL &= ",tb1.H06004 as tb1_H06004"
        WW_SQL &= ",tb1.H01001 as tb1_H01001"
        WW_SQL &= ",tb1.H01002 as tb1_H01002"
        WW_SQL &= ",tb1.H01003 as tb1_H01003"
        WW_SQL &= ",tb1.H01004 as tb1_H01004"
        WW_SQL &= ", hm1.TNM as hm1_TNM"
        WW_SQL &= ", hm1.HNM as hm1_HNM"
        WW_SQL &= ", tm1.TNM as tm1_TNM"
        ' A positive oldhcd takes priority over hcd. FM000 pads to three digits and drops the
        ' leading sign space that to_char would otherwise add. For example, oldhcd 7 gives '007',
        ' while an oldhcd of 0 or null with hcd 42 gives '042'.
        WW_SQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        WW_SQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        WW_SQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' The time is converted to 24-hour text, so this column arrives as a string rather than a
        ' time value.
        WW_SQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        WW_SQL &= ", gm1.GENGO as gm1_GENGO"
        WW_SQL &= ", gm1.SDATE as gm1_SDATE"
        WW_SQL &= ", gm2.GENGO as gm2_GENGO"
        WW_SQL &= ", gm2.SDATE as gm2_SDATE"
        WW_SQL &= ", gm3.GENGO as gm3_GENGO"
        WW_SQL &= ", gm3.SDATE as gm3_SDATE"
        ' VB binds And tighter than Or, so the test reads (1 to 299) Or 0 Or 999. Those insurer
        ' numbers step back three months from gﾈﾝｹﾞﾂ, and all others step back two. For example,
        ' with gﾈﾝｹﾞﾂ in month 7, insurer 150 gives month 4 and insurer 300 gives month 5. IIf
        ' evaluates both DateAdd calls before it chooses one.
        Dim WW_DATE As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' WW_DATE is written into stuki through the default Date-to-string conversion, which
        ' follows the current culture. This differs from the fixed yyyyMMdd text used for the gm3
        ' join below.
        WW_SQL &= ",'" & WW_DATE & "' as stuki"
        WW_SQL &= " from 様式23HF02N as tb1"
        WW_SQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        WW_SQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' Grouping on every selected column collapses exact duplicate status rows. Because DIV='K'
        ' sits in the join condition rather than in WHERE, a form row with no matching status is
        ' still returned, with null jm1 columns. Several different status rows for one key would
        ' still repeat the form row.
        WW_SQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' GENGO rows are matched when their SDATE to EDATE range contains the date. The dates are
        ' compared as yyyyMMdd strings, whose text order equals date order. gm1 uses gﾈﾝﾄﾞ, gm2
        ' uses gﾈﾝｹﾞﾂ and gm3 uses the shifted WW_DATE. If no range matches, the columns are null;
        ' overlapping ranges would multiply the rows.
        WW_SQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & WW_DATE.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & WW_DATE.ToString("yyyyMMdd") & "'"
        ' Here gﾈﾝﾄﾞ is quoted through the default conversion rather than the yyyyMMdd format used
        ' in the joins. The comparison therefore depends on 年度 holding text in the form that
        ' conversion produces.
        WW_SQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        WW_SQL &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 is inlined as a literal, so the database chooses the branch. A value of 0 prints
        ' only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. A value of 1 prints every insurer in the prefecture whose
        ' master SEL is 1. Any other value makes both branches false, and the query returns no
        ' rows.
        WW_SQL &= " and  (( " & gikbn1.ToString & " = 0 "
        WW_SQL &= " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ""
        WW_SQL &= ") "
        WW_SQL &= " or  ( " & gikbn1.ToString & " = 1 "
        ' This scalar subquery must find at most one master row per TCD and HCD pair. If it finds
        ' none, it yields null, which fails the = 1 test.
        WW_SQL &= " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 "
        WW_SQL &= " and  HCD = tb1.保険者番号)  = 1"
        WW_SQL &= ")) "
        ' This is a second gate applied whatever gikbn1 is: an insurer is printed only when its
        ' Y023FN flag for the year is 1. A missing selection row gives null, which excludes the
        ' insurer.
        WW_SQL &= " and   (select Y023FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 "
        WW_SQL &= " and  HCD = tb1.保険者番号)  = 1"
        ' Rows are sorted by year, then prefecture, then insurer. Since year and prefecture are
        ' fixed by the filter, output runs in insurer-number order.
        WW_SQL &= " ORDER BY "
        WW_SQL &= " tb1.年度 ASC"
        WW_SQL &= ",tb1.都道府県番号 ASC"
        WW_SQL &= ",tb1.保険者番号 ASC"
        WW_SQL &= ";"
        Try
            ' PrintExec receives both the report name and the finished SQL. Its Boolean result is
            ' the only thing this method passes back.
            rtn = PrintExec("基023F2続印", WW_SQL)
            If rtn = True Then
                基023F2続印_Print = True
            End If
        Catch ex As Exception
            ' The report name is prefixed directly to the original message with no separator. The
            ' original exception is kept as InnerException, so its stack trace is not lost.
            Throw New Exception("基023F2続印" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as 基023F2続印_Print, but it reads 様式23HF03, selects the H071 to H090 column groups
    ''' and gates on Y023F instead of Y023FN.
    ''' </summary>
    Public Function 基023F3印_Print() As Boolean
        Dim rtn As Boolean
        rtn = False
        Dim WW_SQL As String
        WW_SQL = ""
        WW_SQL = "select "
        WW_SQL &= " tb1.年度 as tb1_年度"
        WW_SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        WW_SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        WW_SQL &= ",tb1.省令8条 as tb1_省令8条"
        WW_SQL &= ",tb1.H07101 as tb1_H07101"
        WW_SQL &= ",tb1.H07102 as tb1_H07102"
        WW_SQL &= ",tb1.H07103 as tb1_H07103"
        WW_SQL &= ",tb1.H07104 as tb1_H07104"
        WW_SQL &= ",tb1.H07801 as tb1_H07801"
        WW_SQL &= ",tb1.H07802 as tb1_H07802"
        WW_SQL &= ",tb1.H07803 as tb1_H07803"
        WW_SQL &= ",tb1.H07804 as tb1_H07804"
        WW_SQL &= ",tb1.H07901 as tb1_H07901"
        WW_SQL &= ",tb1.H07902 as tb1_H07902"
        WW_SQL &= ",tb1.H07903 as tb1_H07903"
        WW_SQL &= ",tb1.H07904 as tb1_H07904"
        WW_SQL &= ",tb1.H08001 as tb1_H08001"
        WW_SQL &= ",tb1.H08002 as tb1_H08002"
        WW_SQL &= ",tb1.H08003 as tb1_H08003"
        WW_SQL &= ",tb1.H08004 as tb1_H08004"
        WW_SQL &= ",tb1.H08101 as tb1_H08101"
        WW_SQL &= ",tb1.H08102 as tb1_H08102"
        WW_SQL &= ",tb1.H08103 as tb1_H08103"
        WW_SQL &= ",tb1.H08104 as tb1_H08104"
        WW_SQL &= ",tb1.H08801 as tb1_H08801"
        WW_SQL &= ",tb1.H08802 as tb1_H08802"
        WW_SQL &= ",tb1.H08803 as tb1_H08803"
        WW_SQL &= ",tb1.H08804 as tb1_H08804"
        WW_SQL &= ",tb1.H08901 as tb1_H08901"
        WW_SQL &= ",tb1.H08902 as tb1_H08902"
        WW_SQL &= ",tb1.H08903 as tb1_H08903"
        WW_SQL &= ",tb1.H08904 as tb1_H08904"
        WW_SQL &= ",tb1.H09001 as tb1_H09001"
        WW_SQL &= ",tb1.H09002 as tb1_H09002"
        WW_SQL &= ",tb1.H09003 as tb1_H09003"
        WW_SQL &= ",tb1.H09004 as tb1_H09004"
        WW_SQL &= ",tb1.H01001 as tb1_H01001"
        WW_SQL &= ",tb1.H01002 as tb1_H01002"
        WW_SQL &= ",tb1.H01003 as tb1_H01003"
        WW_SQL &= ",tb1.H01004 as tb1_H01004"
        WW_SQL &= ", hm1.TNM as hm1_TNM"
        WW_SQL &= ", hm1.HNM as hm1_HNM"
        WW_SQL &= ", tm1.TNM as tm1_TNM"
        WW_SQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        WW_SQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        WW_SQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        WW_SQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        WW_SQL &= ", gm1.GENGO as gm1_GENGO"
        WW_SQL &= ", gm1.SDATE as gm1_SDATE"
        WW_SQL &= ", gm2.GENGO as gm2_GENGO"
        WW_SQL &= ", gm2.SDATE as gm2_SDATE"
        WW_SQL &= ", gm3.GENGO as gm3_GENGO"
        WW_SQL &= ", gm3.SDATE as gm3_SDATE"
        ' This uses the same shift rule as above: insurers 0, 1 to 299 and 999 go back three
        ' months, and all others go back two.
        Dim WW_DATE As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        WW_SQL &= ",'" & WW_DATE & "' as stuki"
        ' This source table has no N suffix, unlike the other two methods. Its column list must
        ' match what the 基023F3印 output reads.
        WW_SQL &= " from 様式23HF03 as tb1"
        WW_SQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        WW_SQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        WW_SQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        WW_SQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & WW_DATE.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & WW_DATE.ToString("yyyyMMdd") & "'"
        WW_SQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        WW_SQL &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        WW_SQL &= " and  (( " & gikbn1.ToString & " = 0 "
        WW_SQL &= " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ""
        WW_SQL &= ") "
        WW_SQL &= " or  ( " & gikbn1.ToString & " = 1 "
        WW_SQL &= " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 "
        WW_SQL &= " and  HCD = tb1.保険者番号)  = 1"
        WW_SQL &= ")) "
        ' Y023F rather than Y023FN gates this report, so 基023F3印 and 基023F3続印 can be enabled
        ' separately for the same insurer and year.
        WW_SQL &= " and   (select Y023F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 "
        WW_SQL &= " and  HCD = tb1.保険者番号)  = 1"
        WW_SQL &= " ORDER BY "
        WW_SQL &= " tb1.年度 ASC"
        WW_SQL &= ",tb1.都道府県番号 ASC"
        WW_SQL &= ",tb1.保険者番号 ASC"
        WW_SQL &= ";"
        Try
            ' The report name passed here also prefixes any wrapped error message below, so both
            ' must change together.
            rtn = PrintExec("基023F3印", WW_SQL)
            If rtn = True Then
                基023F3印_Print = True
            End If
        Catch ex As Exception
            ' The wrapped message starts with 基023F3印, which shows which of the three reports
            ' failed.
            Throw New Exception("基023F3印" & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This selects the same H071 to H090 columns as 基023F3印_Print, but reads 様式23HF03N and shares
    ''' the Y023FN gate with 基023F2続印_Print.
    ''' </summary>
    Public Function 基023F3続印_Print() As Boolean
        Dim rtn As Boolean
        rtn = False
        Dim WW_SQL As String
        WW_SQL = ""
        WW_SQL = "select "
        WW_SQL &= " tb1.年度 as tb1_年度"
        WW_SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        WW_SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        WW_SQL &= ",tb1.省令8条 as tb1_省令8条"
        WW_SQL &= ",tb1.H07101 as tb1_H07101"
        WW_SQL &= ",tb1.H07102 as tb1_H07102"
        WW_SQL &= ",tb1.H07103 as tb1_H07103"
        WW_SQL &= ",tb1.H07104 as tb1_H07104"
        WW_SQL &= ",tb1.H07801 as tb1_H07801"
        WW_SQL &= ",tb1.H07802 as tb1_H07802"
        WW_SQL &= ",tb1.H07803 as tb1_H07803"
        WW_SQL &= ",tb1.H07804 as tb1_H07804"
        WW_SQL &= ",tb1.H07901 as tb1_H07901"
        WW_SQL &= ",tb1.H07902 as tb1_H07902"
        WW_SQL &= ",tb1.H07903 as tb1_H07903"
        WW_SQL &= ",tb1.H07904 as tb1_H07904"
        WW_SQL &= ",tb1.H08001 as tb1_H08001"
        WW_SQL &= ",tb1.H08002 as tb1_H08002"
        WW_SQL &= ",tb1.H08003 as tb1_H08003"
        WW_SQL &= ",tb1.H08004 as tb1_H08004"
        WW_SQL &= ",tb1.H08101 as tb1_H08101"
        WW_SQL &= ",tb1.H08102 as tb1_H08102"
        WW_SQL &= ",tb1.H08103 as tb1_H08103"
        WW_SQL &= ",tb1.H08104 as tb1_H08104"
        WW_SQL &= ",tb1.H08801 as tb1_H08801"
        WW_SQL &= ",tb1.H08802 as tb1_H08802"
        WW_SQL &= ",tb1.H08803 as tb1_H08803"
        WW_SQL &= ",tb1.H08804 as tb1_H08804"
        WW_SQL &= ",tb1.H08901 as tb1_H08901"
        WW_SQL &= ",tb1.H08902 as tb1_H08902"
        WW_SQL &= ",tb1.H08903 as tb1_H08903"
        WW_SQL &= ",tb1.H08904 as tb1_H08904"
        WW_SQL &= ",tb1.H09001 as tb1_H09001"
        WW_SQL &= ",tb1.H09002 as tb1_H09002"
        WW_SQL &= ",tb1.H09003 as tb1_H09003"
        WW_SQL &= ",tb1.H09004 as tb1_H09004"
        WW_SQL &= ",tb1.H01001 as tb1_H01001"
        WW_SQL &= ",tb1.H01002 as tb1_H01002"
        WW_SQL &= ",tb1.H01003 as tb1_H01003"
        WW_SQL &= ",tb1.H01004 as tb1_H01004"
        WW_SQL &= ", hm1.TNM as hm1_TNM"
        WW_SQL &= ", hm1.HNM as hm1_HNM"
        WW_SQL &= ", tm1.TNM as tm1_TNM"
        WW_SQL &= ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        WW_SQL &= ", jm1.印刷Ｆ as jm1_印刷F"
        WW_SQL &= ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        WW_SQL &= ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        WW_SQL &= ", gm1.GENGO as gm1_GENGO"
        WW_SQL &= ", gm1.SDATE as gm1_SDATE"
        WW_SQL &= ", gm2.GENGO as gm2_GENGO"
        WW_SQL &= ", gm2.SDATE as gm2_SDATE"
        WW_SQL &= ", gm3.GENGO as gm3_GENGO"
        WW_SQL &= ", gm3.SDATE as gm3_SDATE"
        Dim WW_DATE As Date = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        WW_SQL &= ",'" & WW_DATE & "' as stuki"
        ' The N-suffixed table must provide every H column listed above, or the query fails and
        ' the error is rethrown with the 基023F3続印 prefix.
        WW_SQL &= " from 様式23HF03N as tb1"
        WW_SQL &= " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        WW_SQL &= " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        WW_SQL &= " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        WW_SQL &= " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        WW_SQL &= " left join GENGO as gm3 on gm3.SDATE <= '" & WW_DATE.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & WW_DATE.ToString("yyyyMMdd") & "'"
        WW_SQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        WW_SQL &= " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        WW_SQL &= " and  (( " & gikbn1.ToString & " = 0 "
        WW_SQL &= " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ""
        WW_SQL &= ") "
        WW_SQL &= " or  ( " & gikbn1.ToString & " = 1 "
        WW_SQL &= " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 "
        WW_SQL &= " and  HCD = tb1.保険者番号)  = 1"
        WW_SQL &= ")) "
        ' Y023FN is the same flag that gates 基023F2続印, so a single selection row enables or
        ' disables both of these reports together.
        WW_SQL &= " and   (select Y023FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "' and  TCD = tb1.都道府県番号 "
        WW_SQL &= " and  HCD = tb1.保険者番号)  = 1"
        WW_SQL &= " ORDER BY "
        WW_SQL &= " tb1.年度 ASC"
        WW_SQL &= ",tb1.都道府県番号 ASC"
        WW_SQL &= ",tb1.保険者番号 ASC"
        WW_SQL &= ";"
        Try
            ' PrintExec returning False leaves the result False without raising an error. Only
            ' exceptions reach the Catch block.
            rtn = PrintExec("基023F3続印", WW_SQL)
            If rtn = True Then
                基023F3続印_Print = True
            End If
        Catch ex As Exception
            ' As in the other two methods, the original exception becomes InnerException beneath a
            ' message prefixed with this report's name.
            Throw New Exception("基023F3続印" & ex.Message, ex)
        End Try
    End Function
End Class
