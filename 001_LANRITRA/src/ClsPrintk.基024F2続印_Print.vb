' Builds the SQL for three 様式24 print jobs and passes each query, with a report label, to
' PrintExec. Each function concatenates one SELECT over the form table or tables for year gﾈﾝﾄﾞ
' and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It left-joins insurer, prefecture, check-status and three GENGO
' lookups, filters by the selection rules, and orders the rows by insurer number. All three read
' the same class-level values (gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gikbn1), so these must
' be set before any of them is called. Each function returns PrintExec's result and rethrows any
' exception with its own label in front of the message.
Imports System.Web
Imports System.Web.UI

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CHKIB.ClsReportCheckList

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the 基024F2続印 query from the single table 様式24HF02N and prints it through PrintExec;
    ''' returns True only when PrintExec reports success.
    ''' </summary>
    Public Function 基024F2続印_Print() As Boolean
        ' Stays False unless PrintExec returns True, so a run that finishes without throwing can
        ' still return False.
        Dim e As Boolean = False
        Dim s As String = ""
        Dim st As String
        s = "select "
#Region "１．資格フラグ"

#End Region

#Region "２．年度・給付年月"

        ' Every output column is aliased as table alias, underscore, column name, so tb1.年度 comes
        ' out as tb1_年度. The result set exposes only these aliases, and renaming one changes the
        ' field name every consumer of the rows sees.
        s += " tb1.年度 as tb1_年度"
#End Region

#Region "３．照会情報"

#End Region

#Region "４．基本情報"
        s += ",tb1.都道府県番号 as tb1_都道府県番号"
        s += ",tb1.保険者番号 as tb1_保険者番号"
        s += ",tb1.省令8条 as tb1_省令8条"
#End Region

#Region "５．入力情報"


        ' The H-prefixed input columns are passed through unconverted, and the order of these
        ' lines fixes the column order of the result.
        s += ",tb1.H056I as tb1_H056I"

        s += ",tb1.H057I as tb1_H057I"
        s += ",tb1.H058I as tb1_H058I"
        s += ",tb1.H059I as tb1_H059I"

        s += ",tb1.H060I as tb1_H060I"
        s += ",tb1.H001 as tb1_H001"

        s += ",tb1.H066I as tb1_H066I"
#End Region

#Region "６．１号特定健診情報等提供件数"

        s += ",tb1.H05601 as tb1_H05601"
        s += ",tb1.H05602 as tb1_H05602"
        s += ",tb1.H05603 as tb1_H05603"
        s += ",tb1.H05604 as tb1_H05604"

        s += ",tb1.H05701 as tb1_H05701"
        s += ",tb1.H05702 as tb1_H05702"
        s += ",tb1.H05703 as tb1_H05703"
        s += ",tb1.H05704 as tb1_H05704"

        s += ",tb1.H05801 as tb1_H05801"
        s += ",tb1.H05802 as tb1_H05802"
        s += ",tb1.H05803 as tb1_H05803"
        s += ",tb1.H05804 as tb1_H05804"

        s += ",tb1.H05901 as tb1_H05901"
        s += ",tb1.H05902 as tb1_H05902"
        s += ",tb1.H05903 as tb1_H05903"
        s += ",tb1.H05904 as tb1_H05904"

        s += ",tb1.H06001 as tb1_H06001"
        s += ",tb1.H06002 as tb1_H06002"
        s += ",tb1.H06003 as tb1_H06003"
        s += ",tb1.H06004 as tb1_H06004"

        s += ",tb1.H01001 as tb1_H01001"
        s += ",tb1.H01002 as tb1_H01002"
        s += ",tb1.H01003 as tb1_H01003"
        s += ",tb1.H01004 as tb1_H01004"
#End Region

#Region "７．２号特定健診情報等提供件数"
        s += ",tb1.H06601 as tb1_H06601"
        s += ",tb1.H06602 as tb1_H06602"
        s += ",tb1.H06603 as tb1_H06603"
        s += ",tb1.H06604 as tb1_H06604"
#End Region

        ' hm1 and tm1 come from left joins, so these names are NULL when an insurer or prefecture
        ' has no master row; the form row itself is still printed.
        s += ", hm1.TNM as hm1_TNM"
        s += ", hm1.HNM as hm1_HNM"
        s += ", tm1.TNM as tm1_TNM"
        ' Prints the older insurer code when one is set, otherwise the current one, as three
        ' zero-padded digits: oldhcd 7 gives "007", and oldhcd 0 with hcd 42 gives "042". A NULL
        ' oldhcd fails the > 0 test and also falls through to hcd.
        s += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        s += ", jm1.印刷Ｆ as jm1_印刷F"
        s += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        ' Only the time part of the check time is returned, as 24-hour text such as 13:05:09.
        s += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        ' The gm1, gm2 and gm3 pairs come from three separate GENGO joins below, matched on gﾈﾝﾄﾞ,
        ' gﾈﾝｹﾞﾂ and FU respectively.
        s += ", gm1.GENGO as gm1_GENGO"
        s += ", gm1.SDATE as gm1_SDATE"
        s += ", gm2.GENGO as gm2_GENGO"
        s += ", gm2.SDATE as gm2_SDATE"
        s += ", gm3.GENGO as gm3_GENGO"
        s += ", gm3.SDATE as gm3_SDATE"
        ' FU is gﾈﾝｹﾞﾂ moved back three months when gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is 0, 1 to 299, or 999, and two
        ' months otherwise. For example, insurer 150 or 999 gives three months and insurer 300
        ' gives two. IIf evaluates both DateAdd calls before choosing one.
        Dim FU As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        ' stuki is a literal built from FU's default Date-to-String conversion, not yyyyMMdd, so
        ' it has the same value on every row.
        s = s & ",'" & FU & "' as stuki"

        ' With only one form table, each form row yields one output row unless the jm1 or GENGO
        ' joins match more than one row.
        s += " from 様式24HF02N as tb1"

        ' The insurer master is keyed by prefecture and insurer together, so both columns are
        ' needed to avoid pairing a row with a same-numbered insurer in another prefecture.
        s += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        s += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '広域日付範囲 指定済Ｆレイアウトは年度中１回の利用を前提として作成します
        s += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' The dates are compared as yyyyMMdd text, which orders the same way as the dates because
        ' the width is fixed and zero-padded. A date that no GENGO range covers leaves gm1 columns
        ' NULL; overlapping ranges would repeat the row.
        s = s & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        s = s & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        s = s & " left join GENGO as gm3 on gm3.SDATE <= '" & FU.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & FU.ToString("yyyyMMdd") & "'"

        ' Here gﾈﾝﾄﾞ goes in through the default Date-to-String conversion rather than yyyyMMdd,
        ' so the stored 年度 must match that text form.
        s = s & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        s = s & "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' gikbn1 = 0 limits output to the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. gikbn1 = 1 takes every
        ' insurer in the prefecture whose master SEL is 1. Any other value satisfies neither
        ' branch and returns no rows. The SEL subquery must find at most one master row; if it
        ' finds none, it yields NULL and the row is dropped.
        s = s & "   and   (( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))"
        ' The N tables are gated on the Y024FN flag of the selection table; an insurer with no
        ' selection row for the year gets NULL and is excluded.
        s = s & "   and    (select Y024FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"

        '出力範囲指定
        s += " ORDER BY tb1.保険者番号 "
        ' ORDER BY on insurer number makes PrintExec receive the rows in that order.
        s += ";"

        ' PrintExec runs the query under the given label; the label passed here must match what
        ' PrintExec expects for this report.
        Try
            If PrintExec("基024F2続印", s) Then
                e = True
            End If
        Catch ex As Exception
            ' Rethrows with the report label prefixed to the message and keeps the original
            ' exception as InnerException, so the caller can tell which of the three reports
            ' failed.
            Throw New Exception("基024F2続印" & ex.Message, ex)
        End Try

        ' Returns False when PrintExec returned False without throwing.
        Return e
    End Function
    ''' <summary>
    ''' Builds the 基024F3印 query by inner-joining 様式24HF03 with 様式24HF032 and prints it through
    ''' PrintExec. It is gated by Y024F instead of the Y024FN flag that the N variants use.
    ''' </summary>
    Public Function 基024F3印_Print() As Boolean
        Dim e As Boolean = False
        Dim s As String = ""
        Dim st As String
        s = "select "
#Region "１．資格フラグ"

#End Region

#Region "２．年度・給付年月"

        s += " tb1.年度 as tb1_年度"
#End Region

#Region "３．照会情報"

#End Region

#Region "４．基本情報"
        s += ",tb1.都道府県番号 as tb1_都道府県番号"
        s += ",tb1.保険者番号 as tb1_保険者番号"
        s += ",tb1.省令8条 as tb1_省令8条"
#End Region

#Region "５．入力情報"

        ' The tb1 columns here come from 様式24HF03 and differ from the 様式24HF02N list; only H01001
        ' to H01004 appear in both.
        s += ",tb1.H07101 as tb1_H07101"
        s += ",tb1.H07102 as tb1_H07102"
        s += ",tb1.H07103 as tb1_H07103"
        s += ",tb1.H07104 as tb1_H07104"

        s += ",tb1.H07801 as tb1_H07801"
        s += ",tb1.H07802 as tb1_H07802"
        s += ",tb1.H07803 as tb1_H07803"
        s += ",tb1.H07804 as tb1_H07804"

        s += ",tb1.H07901 as tb1_H07901"
        s += ",tb1.H07902 as tb1_H07902"
        s += ",tb1.H07903 as tb1_H07903"

        s += ",tb1.H07904 as tb1_H07904"

        s += ",tb1.H08001 as tb1_H08001"
        s += ",tb1.H08002 as tb1_H08002"
        s += ",tb1.H08003 as tb1_H08003"

        s += ",tb1.H08004 as tb1_H08004"
        s += ",tb1.H08101 as tb1_H08101"
        s += ",tb1.H08102 as tb1_H08102"
        s += ",tb1.H08103 as tb1_H08103"
        s += ",tb1.H08104 as tb1_H08104"
        s += ",tb1.H08801 as tb1_H08801"
        s += ",tb1.H08802 as tb1_H08802"
        s += ",tb1.H08803 as tb1_H08803"
        s += ",tb1.H08804 as tb1_H08804"
        s += ",tb1.H08901 as tb1_H08901"
        s += ",tb1.H08902 as tb1_H08902"
        s += ",tb1.H08903 as tb1_H08903"
        s += ",tb1.H08904 as tb1_H08904"
        s += ",tb1.H09001 as tb1_H09001"
        s += ",tb1.H09002 as tb1_H09002"
        s += ",tb1.H09003 as tb1_H09003"
        s += ",tb1.H09004 as tb1_H09004"
        s += ",tb1.H01001 as tb1_H01001"
        s += ",tb1.H01002 as tb1_H01002"
        s += ",tb1.H01003 as tb1_H01003"
        s += ",tb1.H01004 as tb1_H01004"
        ' The tb2 columns come from the inner-joined 様式24HF032, so both tables contribute to the
        ' same output row.
        s += ",tb2.H09101 as tb2_H09101"
        s += ",tb2.H09102 as tb2_H09102"
        s += ",tb2.H09103 as tb2_H09103"
        s += ",tb2.H09104 as tb2_H09104"
        s += ",tb2.H09801 as tb2_H09801"
        s += ",tb2.H09802 as tb2_H09802"
        s += ",tb2.H09803 as tb2_H09803"
        s += ",tb2.H09804 as tb2_H09804"
        s += ",tb2.H09901 as tb2_H09901"
        s += ",tb2.H09902 as tb2_H09902"
        s += ",tb2.H09903 as tb2_H09903"
        s += ",tb2.H09904 as tb2_H09904"
        s += ",tb2.H10001 as tb2_H10001"
        s += ",tb2.H10002 as tb2_H10002"
        s += ",tb2.H10003 as tb2_H10003"
        s += ",tb2.H10004 as tb2_H10004"
        s += ",tb2.H10101 as tb2_H10101"
        s += ",tb2.H10102 as tb2_H10102"
        s += ",tb2.H10103 as tb2_H10103"
        s += ",tb2.H10104 as tb2_H10104"
        s += ",tb2.H10801 as tb2_H10801"
        s += ",tb2.H10802 as tb2_H10802"
        s += ",tb2.H10803 as tb2_H10803"
        s += ",tb2.H10804 as tb2_H10804"
        s += ",tb2.H10901 as tb2_H10901"
        s += ",tb2.H10902 as tb2_H10902"
        s += ",tb2.H10903 as tb2_H10903"
        s += ",tb2.H10904 as tb2_H10904"
        s += ",tb2.H11001 as tb2_H11001"
        s += ",tb2.H11002 as tb2_H11002"
        s += ",tb2.H11003 as tb2_H11003"
        s += ",tb2.H11004 as tb2_H11004"
        s += ",tb2.H11101 as tb2_H11101"
        s += ",tb2.H11102 as tb2_H11102"
        s += ",tb2.H11103 as tb2_H11103"
        s += ",tb2.H11104 as tb2_H11104"
        s += ",tb2.H11801 as tb2_H11801"
        s += ",tb2.H11802 as tb2_H11802"
        s += ",tb2.H11803 as tb2_H11803"
        s += ",tb2.H11804 as tb2_H11804"
        s += ",tb2.H11901 as tb2_H11901"
        s += ",tb2.H11902 as tb2_H11902"
        s += ",tb2.H11903 as tb2_H11903"
        s += ",tb2.H11904 as tb2_H11904"
        s += ",tb2.H12001 as tb2_H12001"
        s += ",tb2.H12002 as tb2_H12002"
        s += ",tb2.H12003 as tb2_H12003"
        s += ",tb2.H12004 as tb2_H12004"
#End Region

#Region "６．１号特定健診情報等提供件数"
#End Region

#Region "７．２号特定健診情報等提供件数"
#End Region

        s += ", hm1.TNM as hm1_TNM"
        s += ", hm1.HNM as hm1_HNM"
        s += ", tm1.TNM as tm1_TNM"
        s += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        s += ", jm1.印刷Ｆ as jm1_印刷F"
        s += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        s += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        s += ", gm1.GENGO as gm1_GENGO"
        s += ", gm1.SDATE as gm1_SDATE"
        s += ", gm2.GENGO as gm2_GENGO"
        s += ", gm2.SDATE as gm2_SDATE"
        s += ", gm3.GENGO as gm3_GENGO"
        s += ", gm3.SDATE as gm3_SDATE"
        ' Same FU rule as the other reports: insurer 250 moves gﾈﾝｹﾞﾂ back three months, insurer
        ' 400 moves it back two.
        Dim FU As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        s = s & ",'" & FU & "' as stuki"

        s += " from 様式24HF03 as tb1"
        ' The inner join matches on year, prefecture and insurer. A 様式24HF03 row with no 様式24HF032
        ' partner is left out entirely, and several partners would print the row several times.
        s += " inner join 様式24HF032 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        s += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        s += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '広域日付範囲 指定済Ｆレイアウトは年度中１回の利用を前提として作成します
        s += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        ' gm1 to gm3 are matched the same way as in 基024F2続印; the era for gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ and FU can
        ' differ when they fall in different eras.
        s = s & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        s = s & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        s = s & " left join GENGO as gm3 on gm3.SDATE <= '" & FU.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & FU.ToString("yyyyMMdd") & "'"

        s = s & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        s = s & "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' The same gikbn1 selection as the other reports; values other than 0 and 1 select
        ' nothing.
        s = s & "   and   (( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))"
        ' This report reads Y024F; swapping it for Y024FN would select insurers chosen for the N
        ' variant instead.
        s = s & "   and    (select Y024F from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"

        '出力範囲指定
        s += " ORDER BY tb1.保険者番号 "
        s += ";"

        Try
            ' On a False result the function returns False without raising an error.
            If PrintExec("基024F3印", s) Then
                e = True
            End If
        Catch ex As Exception
            ' The message prefix identifies this report as 基024F3印.
            Throw New Exception("基024F3印" & ex.Message, ex)
        End Try

        Return e
    End Function
    ''' <summary>
    ''' Builds the same column list as 基024F3印, but reads the N tables 様式24HF03N and 様式24HF032N and
    ''' is gated on Y024FN, matching 基024F2続印.
    ''' </summary>
    Public Function 基024F3続印_Print() As Boolean
        Dim e As Boolean = False
        Dim s As String = ""
        Dim st As String
        s = "select "
#Region "１．資格フラグ"

#End Region

#Region "２．年度・給付年月"

        s += " tb1.年度 as tb1_年度"
#End Region

#Region "３．照会情報"

#End Region

#Region "４．基本情報"
        s += ",tb1.都道府県番号 as tb1_都道府県番号"
        s += ",tb1.保険者番号 as tb1_保険者番号"
        s += ",tb1.省令8条 as tb1_省令8条"
#End Region

#Region "５．入力情報"

        ' This list must stay identical in order to 基024F3印's so that both reports expose the same
        ' aliases in the same positions.
        s += ",tb1.H07101 as tb1_H07101"
        s += ",tb1.H07102 as tb1_H07102"
        s += ",tb1.H07103 as tb1_H07103"
        s += ",tb1.H07104 as tb1_H07104"

        s += ",tb1.H07801 as tb1_H07801"
        s += ",tb1.H07802 as tb1_H07802"
        s += ",tb1.H07803 as tb1_H07803"
        s += ",tb1.H07804 as tb1_H07804"

        s += ",tb1.H07901 as tb1_H07901"
        s += ",tb1.H07902 as tb1_H07902"
        s += ",tb1.H07903 as tb1_H07903"

        s += ",tb1.H07904 as tb1_H07904"

        s += ",tb1.H08001 as tb1_H08001"
        s += ",tb1.H08002 as tb1_H08002"
        s += ",tb1.H08003 as tb1_H08003"

        s += ",tb1.H08004 as tb1_H08004"
        s += ",tb1.H08101 as tb1_H08101"
        s += ",tb1.H08102 as tb1_H08102"
        s += ",tb1.H08103 as tb1_H08103"
        s += ",tb1.H08104 as tb1_H08104"
        s += ",tb1.H08801 as tb1_H08801"
        s += ",tb1.H08802 as tb1_H08802"
        s += ",tb1.H08803 as tb1_H08803"
        s += ",tb1.H08804 as tb1_H08804"
        s += ",tb1.H08901 as tb1_H08901"
        s += ",tb1.H08902 as tb1_H08902"
        s += ",tb1.H08903 as tb1_H08903"
        s += ",tb1.H08904 as tb1_H08904"
        s += ",tb1.H09001 as tb1_H09001"
        s += ",tb1.H09002 as tb1_H09002"
        s += ",tb1.H09003 as tb1_H09003"
        s += ",tb1.H09004 as tb1_H09004"
        s += ",tb1.H01001 as tb1_H01001"
        s += ",tb1.H01002 as tb1_H01002"
        s += ",tb1.H01003 as tb1_H01003"
        s += ",tb1.H01004 as tb1_H01004"
        s += ",tb2.H09101 as tb2_H09101"
        s += ",tb2.H09102 as tb2_H09102"
        s += ",tb2.H09103 as tb2_H09103"
        s += ",tb2.H09104 as tb2_H09104"
        s += ",tb2.H09801 as tb2_H09801"
        s += ",tb2.H09802 as tb2_H09802"
        s += ",tb2.H09803 as tb2_H09803"
        s += ",tb2.H09804 as tb2_H09804"
        s += ",tb2.H09901 as tb2_H09901"
        s += ",tb2.H09902 as tb2_H09902"
        s += ",tb2.H09903 as tb2_H09903"
        s += ",tb2.H09904 as tb2_H09904"
        s += ",tb2.H10001 as tb2_H10001"
        s += ",tb2.H10002 as tb2_H10002"
        s += ",tb2.H10003 as tb2_H10003"
        s += ",tb2.H10004 as tb2_H10004"
        s += ",tb2.H10101 as tb2_H10101"
        s += ",tb2.H10102 as tb2_H10102"
        s += ",tb2.H10103 as tb2_H10103"
        s += ",tb2.H10104 as tb2_H10104"
        s += ",tb2.H10801 as tb2_H10801"
        s += ",tb2.H10802 as tb2_H10802"
        s += ",tb2.H10803 as tb2_H10803"
        s += ",tb2.H10804 as tb2_H10804"
        s += ",tb2.H10901 as tb2_H10901"
        s += ",tb2.H10902 as tb2_H10902"
        s += ",tb2.H10903 as tb2_H10903"
        s += ",tb2.H10904 as tb2_H10904"
        s += ",tb2.H11001 as tb2_H11001"
        s += ",tb2.H11002 as tb2_H11002"
        s += ",tb2.H11003 as tb2_H11003"
        s += ",tb2.H11004 as tb2_H11004"
        s += ",tb2.H11101 as tb2_H11101"
        s += ",tb2.H11102 as tb2_H11102"
        s += ",tb2.H11103 as tb2_H11103"
        s += ",tb2.H11104 as tb2_H11104"
        s += ",tb2.H11801 as tb2_H11801"
        s += ",tb2.H11802 as tb2_H11802"
        s += ",tb2.H11803 as tb2_H11803"
        s += ",tb2.H11804 as tb2_H11804"
        s += ",tb2.H11901 as tb2_H11901"
        s += ",tb2.H11902 as tb2_H11902"
        s += ",tb2.H11903 as tb2_H11903"
        s += ",tb2.H11904 as tb2_H11904"
        s += ",tb2.H12001 as tb2_H12001"
        s += ",tb2.H12002 as tb2_H12002"
        s += ",tb2.H12003 as tb2_H12003"
        s += ",tb2.H12004 as tb2_H12004"
#End Region

#Region "６．１号特定健診情報等提供件数"
#End Region

#Region "７．２号特定健診情報等提供件数"
#End Region

        s += ", hm1.TNM as hm1_TNM"
        s += ", hm1.HNM as hm1_HNM"
        s += ", tm1.TNM as tm1_TNM"
        s += ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        s += ", jm1.印刷Ｆ as jm1_印刷F"
        s += ", jm1.ﾁｪｯｸ日付 as jm1_ﾁｪｯｸ日付"
        s += ", to_char(jm1.ﾁｪｯｸ時間,'HH24:MI:SS') as jm1_ﾁｪｯｸ時間"
        s += ", gm1.GENGO as gm1_GENGO"
        s += ", gm1.SDATE as gm1_SDATE"
        s += ", gm2.GENGO as gm2_GENGO"
        s += ", gm2.SDATE as gm2_SDATE"
        s += ", gm3.GENGO as gm3_GENGO"
        s += ", gm3.SDATE as gm3_SDATE"
        ' Same two-way month offset as above, applied to gﾈﾝｹﾞﾂ.
        Dim FU As Date = IIf((gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299) Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))
        s = s & ",'" & FU & "' as stuki"

        ' Only the source table names and the Y024FN gate distinguish this query from 基024F3印.
        s += " from 様式24HF03N as tb1"
        ' The inner join keeps only keys present in both N tables, so a key present in only one of
        ' them prints nothing.
        s += " inner join 様式24HF032N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        s += " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        s += " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"

        '広域日付範囲 指定済Ｆレイアウトは年度中１回の利用を前提として作成します
        s += " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間 from 調状況Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ , ﾁｪｯｸ日付 , ﾁｪｯｸ時間) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.HCD=tb1.保険者番号 and jm1.DIV='K'"
        s = s & " left join GENGO as gm1 on gm1.SDATE <= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & gﾈﾝﾄﾞ.ToString("yyyyMMdd") & "'"
        s = s & " left join GENGO as gm2 on gm2.SDATE <= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & gﾈﾝｹﾞﾂ.ToString("yyyyMMdd") & "'"
        s = s & " left join GENGO as gm3 on gm3.SDATE <= '" & FU.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & FU.ToString("yyyyMMdd") & "'"

        s = s & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        s = s & "   and   tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        s = s & "   and   (( " & gikbn1.ToString & " = 0   and   tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & " = 1   and    (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1))"
        ' The selection table is read for year gﾈﾝﾄﾞ using the same default text form as the WHERE
        ' on 年度.
        s = s & "   and    (select Y024FN from 基様式選択表 where  NENDO =  '" & gﾈﾝﾄﾞ & "'  and   TCD = tb1.都道府県番号   and   HCD = tb1.保険者番号)  = 1"

        '出力範囲指定
        s += " ORDER BY tb1.保険者番号 "
        s += ";"

        Try
            ' The 基024F3続印 label is passed to PrintExec; changing it here alone would mislabel the
            ' report in error messages.
            If PrintExec("基024F3続印", s) Then
                e = True
            End If
        Catch ex As Exception
            Throw New Exception("基024F3続印" & ex.Message, ex)
        End Try

        Return e
    End Function

End Class
