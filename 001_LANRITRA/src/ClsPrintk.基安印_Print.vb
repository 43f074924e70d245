' Three report routines each build one SQL SELECT as a string and hand it, with a report name, to
' PrintExec, which is not shown here. Each routine returns True only when PrintExec returns True.
' Any exception is rethrown with the report name prefixed to its message. The queries read shared
' globals that must be set before a routine is called: gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gskbn1, gikbn2 and gskbn3. Each selected column is aliased with its table alias as
' a prefix, so renaming an alias changes the column names PrintExec receives.
Imports CHKIB.Cls_Basic
Imports CHKIB.Cls_BasicASD
Imports CHKIB.Cls_Cherr
Imports CHKIB.Cls_Global
Imports CHKIB.Cls_QryS
Imports jutil = CHKIB.Cls_ExcelUtil
Imports System.Data.OleDb
Imports System.ComponentModel.DataAnnotations

Partial Public Class ClsPrintk
    Inherits System.Web.UI.Page

#Region "基安印"
    ''' <summary>
    ''' Prints 基盤安定表 rows for one year and prefecture, one row per insurer, each paired with the
    ''' prefecture's 基盤安定表計 totals row plus master names and era rows. The function starts False and
    ''' becomes True only if PrintExec reports success.
    ''' </summary>
    Public Function 基安印_Print() As Boolean
        基安印_Print = False

        ' The statement is assembled piece by piece. The SELECT list, joins, WHERE and ORDER BY
        ' must stay in this order for the SQL to parse.
        Dim sqlCmd As String = ""
        'SELECT弾き項目------------------------
        sqlCmd = "select "
        ' The tb1_ prefix keeps columns that exist in both tables, such as X10 and X04_7, apart
        ' from their tb2_ counterparts in the result set.
        sqlCmd = sqlCmd & " tb1.年度 as tb1_年度"
        sqlCmd = sqlCmd & ",tb1.都道府県番号 as tb1_都道府県番号"
        sqlCmd = sqlCmd & ",tb1.保険者番号 as tb1_保険者番号"
        sqlCmd = sqlCmd & ",tb1.X10 as tb1_X10"
        sqlCmd = sqlCmd & ",tb1.X04_7 as tb1_X04_7"
        sqlCmd = sqlCmd & ",tb1.X05_7 as tb1_X05_7"
        sqlCmd = sqlCmd & ",tb1.X06_7 as tb1_X06_7"
        sqlCmd = sqlCmd & ",tb1.X07_7 as tb1_X07_7"
        sqlCmd = sqlCmd & ",tb1.X08_7 as tb1_X08_7"
        sqlCmd = sqlCmd & ",tb1.X09_7 as tb1_X09_7"
        sqlCmd = sqlCmd & ",tb1.X04_8 as tb1_X04_8"
        sqlCmd = sqlCmd & ",tb1.X05_8 as tb1_X05_8"
        sqlCmd = sqlCmd & ",tb1.X06_8 as tb1_X06_8"
        sqlCmd = sqlCmd & ",tb1.X07_8 as tb1_X07_8"
        sqlCmd = sqlCmd & ",tb1.X08_8 as tb1_X08_8"
        sqlCmd = sqlCmd & ",tb1.X09_8 as tb1_X09_8"
        sqlCmd = sqlCmd & ",tb1.X0201 as tb1_X0201"
        sqlCmd = sqlCmd & ",tb1.X0401 as tb1_X0401"
        sqlCmd = sqlCmd & ",tb1.X0501 as tb1_X0501"
        sqlCmd = sqlCmd & ",tb1.X0601 as tb1_X0601"
        sqlCmd = sqlCmd & ",tb1.X0701 as tb1_X0701"
        sqlCmd = sqlCmd & ",tb1.X0801 as tb1_X0801"
        sqlCmd = sqlCmd & ",tb1.X0901 as tb1_X0901"
        sqlCmd = sqlCmd & ",tb1.X0301 as tb1_X0301"
        sqlCmd = sqlCmd & ",tb1.X0402 as tb1_X0402"
        sqlCmd = sqlCmd & ",tb1.X0502 as tb1_X0502"
        sqlCmd = sqlCmd & ",tb1.X0602 as tb1_X0602"
        sqlCmd = sqlCmd & ",tb1.X0702 as tb1_X0702"
        sqlCmd = sqlCmd & ",tb1.X0802 as tb1_X0802"
        sqlCmd = sqlCmd & ",tb1.X0902 as tb1_X0902"
        sqlCmd = sqlCmd & ",tb1.X0403 as tb1_X0403"
        sqlCmd = sqlCmd & ",tb1.X0503 as tb1_X0503"
        sqlCmd = sqlCmd & ",tb1.X0603 as tb1_X0603"
        sqlCmd = sqlCmd & ",tb1.X0703 as tb1_X0703"
        sqlCmd = sqlCmd & ",tb1.X0803 as tb1_X0803"
        sqlCmd = sqlCmd & ",tb1.X0903 as tb1_X0903"
        sqlCmd = sqlCmd & ",tb1.X0404 as tb1_X0404"
        sqlCmd = sqlCmd & ",tb1.X0504 as tb1_X0504"
        sqlCmd = sqlCmd & ",tb1.X0604 as tb1_X0604"
        sqlCmd = sqlCmd & ",tb1.X0704 as tb1_X0704"
        sqlCmd = sqlCmd & ",tb1.X0804 as tb1_X0804"
        sqlCmd = sqlCmd & ",tb1.X0904 as tb1_X0904"
        sqlCmd = sqlCmd & ",tb1.X0905 as tb1_X0905"
        sqlCmd = sqlCmd & ",tb1.X0805 as tb1_X0805"
        sqlCmd = sqlCmd & ",tb1.X0705 as tb1_X0705"
        sqlCmd = sqlCmd & ",tb1.X0605 as tb1_X0605"
        sqlCmd = sqlCmd & ",tb1.X0505 as tb1_X0505"
        sqlCmd = sqlCmd & ",tb1.X0405 as tb1_X0405"
        sqlCmd = sqlCmd & ",tb1.X0406 as tb1_X0406"
        sqlCmd = sqlCmd & ",tb1.X0506 as tb1_X0506"
        sqlCmd = sqlCmd & ",tb1.X0606 as tb1_X0606"
        sqlCmd = sqlCmd & ",tb1.X0706 as tb1_X0706"
        sqlCmd = sqlCmd & ",tb1.X0806 as tb1_X0806"
        sqlCmd = sqlCmd & ",tb1.X0906 as tb1_X0906"
        sqlCmd = sqlCmd & ",tb1.X0202 as tb1_X0202"
        sqlCmd = sqlCmd & ",tb1.X0203 as tb1_X0203"
        sqlCmd = sqlCmd & ",tb1.X0204 as tb1_X0204"
        sqlCmd = sqlCmd & ",tb1.X0302 as tb1_X0302"
        sqlCmd = sqlCmd & ",tb1.X0303 as tb1_X0303"
        sqlCmd = sqlCmd & ",tb1.X0304 as tb1_X0304"
        ' tb2 columns come from the totals row joined on year and prefecture, so the same values
        ' repeat on every insurer row of the result.
        sqlCmd = sqlCmd & ",tb2.X10 as tb2_X10"
        sqlCmd = sqlCmd & ",tb2.X04_7 as tb2_X04_7"
        sqlCmd = sqlCmd & ",tb2.X04_8 as tb2_X04_8"
        sqlCmd = sqlCmd & ",tb2.X05_7 as tb2_X05_7"
        sqlCmd = sqlCmd & ",tb2.X05_8 as tb2_X05_8"
        sqlCmd = sqlCmd & ",tb2.X06_7 as tb2_X06_7"
        sqlCmd = sqlCmd & ",tb2.X06_8 as tb2_X06_8"
        sqlCmd = sqlCmd & ",tb2.X07_7 as tb2_X07_7"
        sqlCmd = sqlCmd & ",tb2.X07_8 as tb2_X07_8"
        sqlCmd = sqlCmd & ",tb2.X08_7 as tb2_X08_7"
        sqlCmd = sqlCmd & ",tb2.X08_8 as tb2_X08_8"
        sqlCmd = sqlCmd & ",tb2.X09_7 as tb2_X09_7"
        sqlCmd = sqlCmd & ",tb2.X09_8 as tb2_X09_8"
        ' The 件数 columns exist only on the totals table, which is why they appear only with the
        ' tb2_ prefix.
        sqlCmd = sqlCmd & ",tb2.件数0101 as tb2_件数0101"
        sqlCmd = sqlCmd & ",tb2.X0501 as tb2_X0501"
        sqlCmd = sqlCmd & ",tb2.X0601 as tb2_X0601"
        sqlCmd = sqlCmd & ",tb2.X0701 as tb2_X0701"
        sqlCmd = sqlCmd & ",tb2.X0801 as tb2_X0801"
        sqlCmd = sqlCmd & ",tb2.X0901 as tb2_X0901"
        sqlCmd = sqlCmd & ",tb2.X0401 as tb2_X0401"
        sqlCmd = sqlCmd & ",tb2.件数0102 as tb2_件数0102"
        sqlCmd = sqlCmd & ",tb2.件数0103 as tb2_件数0103"
        sqlCmd = sqlCmd & ",tb2.件数0104 as tb2_件数0104"
        sqlCmd = sqlCmd & ",tb2.件数0105 as tb2_件数0105"
        sqlCmd = sqlCmd & ",tb2.件数0106 as tb2_件数0106"
        sqlCmd = sqlCmd & ",tb2.件数0107 as tb2_件数0107"
        sqlCmd = sqlCmd & ",tb2.件数0108 as tb2_件数0108"
        sqlCmd = sqlCmd & ",tb2.件数0109 as tb2_件数0109"
        sqlCmd = sqlCmd & ",tb2.件数0110 as tb2_件数0110"
        sqlCmd = sqlCmd & ",tb2.件数0111 as tb2_件数0111"
        sqlCmd = sqlCmd & ",tb2.件数0112 as tb2_件数0112"
        sqlCmd = sqlCmd & ",tb2.X0402 as tb2_X0402"
        sqlCmd = sqlCmd & ",tb2.X0403 as tb2_X0403"
        sqlCmd = sqlCmd & ",tb2.X0404 as tb2_X0404"
        sqlCmd = sqlCmd & ",tb2.X0405 as tb2_X0405"
        sqlCmd = sqlCmd & ",tb2.X0406 as tb2_X0406"
        sqlCmd = sqlCmd & ",tb2.X0502 as tb2_X0502"
        sqlCmd = sqlCmd & ",tb2.X0503 as tb2_X0503"
        sqlCmd = sqlCmd & ",tb2.X0504 as tb2_X0504"
        sqlCmd = sqlCmd & ",tb2.X0505 as tb2_X0505"
        sqlCmd = sqlCmd & ",tb2.X0506 as tb2_X0506"
        sqlCmd = sqlCmd & ",tb2.X0602 as tb2_X0602"
        sqlCmd = sqlCmd & ",tb2.X0603 as tb2_X0603"
        sqlCmd = sqlCmd & ",tb2.X0604 as tb2_X0604"
        sqlCmd = sqlCmd & ",tb2.X0605 as tb2_X0605"
        sqlCmd = sqlCmd & ",tb2.X0606 as tb2_X0606"
        sqlCmd = sqlCmd & ",tb2.X0702 as tb2_X0702"
        sqlCmd = sqlCmd & ",tb2.X0703 as tb2_X0703"
        sqlCmd = sqlCmd & ",tb2.X0704 as tb2_X0704"
        sqlCmd = sqlCmd & ",tb2.X0705 as tb2_X0705"
        sqlCmd = sqlCmd & ",tb2.X0706 as tb2_X0706"
        sqlCmd = sqlCmd & ",tb2.X0802 as tb2_X0802"
        sqlCmd = sqlCmd & ",tb2.X0803 as tb2_X0803"
        sqlCmd = sqlCmd & ",tb2.X0804 as tb2_X0804"
        sqlCmd = sqlCmd & ",tb2.X0805 as tb2_X0805"
        sqlCmd = sqlCmd & ",tb2.X0806 as tb2_X0806"
        sqlCmd = sqlCmd & ",tb2.X0902 as tb2_X0902"
        sqlCmd = sqlCmd & ",tb2.X0903 as tb2_X0903"
        sqlCmd = sqlCmd & ",tb2.X0904 as tb2_X0904"
        sqlCmd = sqlCmd & ",tb2.X0905 as tb2_X0905"
        sqlCmd = sqlCmd & ",tb2.X0906 as tb2_X0906"

        'SELECTHM1-------------------------------------
        sqlCmd = sqlCmd & ", hm1.TNM as hm1_TNM"
        ' These names come from left joins, so they are NULL for any code missing from the
        ' masters, and the row is still printed.
        sqlCmd = sqlCmd & ", hm1.HNM as hm1_HNM"
        'SELECTTM1-------------------------------------
        sqlCmd = sqlCmd & ", tm1.TNM as tm1_TNM"
        'SELECTHM1-------------------------------------
        sqlCmd = sqlCmd & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        'SELECTJM1-------------------------------------
        sqlCmd = sqlCmd & ", jm1.印刷Ｆ as jm1_印刷F"
        'SELECT和暦1-------------------------------------
        sqlCmd = sqlCmd & ", gm1.GENGO as gm1_GENGO"
        ' Each era alias returns both the era name and its start date.
        sqlCmd = sqlCmd & ", gm1.SDATE as gm1_SDATE"
        'SELECT和暦2-------------------------------------
        sqlCmd = sqlCmd & ", gm2.GENGO as gm2_GENGO"
        sqlCmd = sqlCmd & ", gm2.SDATE as gm2_SDATE"
        'SELECT和暦3-------------------------------------
        sqlCmd = sqlCmd & ", gm3.GENGO as gm3_GENGO"
        sqlCmd = sqlCmd & ", gm3.SDATE as gm3_SDATE"

        ' STDate is three months before gﾈﾝｹﾞﾂ when the insurer number is 0, 999 or from 1 to 299.
        ' Otherwise it is two months before. VB's And binds tighter than Or, so the test reads
        ' (1..299) Or 0 Or 999. Example: gﾈﾝｹﾞﾂ 2020/06/01 with insurer 150 gives 2020/03/01, and
        ' with insurer 300 gives 2020/04/01.
        Dim STDate As Date
        STDate = IIf(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 299 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 999, DateAdd("m", -3, gﾈﾝｹﾞﾂ), DateAdd("m", -2, gﾈﾝｹﾞﾂ))

        ' STDate is written into the SELECT as a literal column named stuki using VB's default
        ' date-to-string conversion, so its text format follows the current culture.
        sqlCmd = sqlCmd & ",'" & STDate & "' as stuki"

        ' tb1 is the per-insurer table and drives the row count and the filter below.
        sqlCmd = sqlCmd & " from 基盤安定表 as tb1"
        ' This inner join drops any tb1 row whose year and prefecture have no totals row, so a
        ' missing totals row yields an empty report.
        sqlCmd = sqlCmd & " inner join 基盤安定表計 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"

        ' The insurer master is matched on both prefecture and insurer code, so one tb1 row gets
        ' at most the master rows for that pair.
        sqlCmd = sqlCmd & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.都道府県番号 and  hm1.HCD = tb1.保険者番号"
        sqlCmd = sqlCmd & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.都道府県番号"
        ' The subquery groups rows to collapse duplicates. The join compares only year, prefecture
        ' and DIV 'K', not HCD, so each distinct HCD/印刷Ｆ combination found pairs with every tb1
        ' row of that prefecture.
        sqlCmd = sqlCmd & " left join (select NENDO , TCD , HCD , DIV , 印刷Ｆ from 調状県Ｆ group by NENDO , TCD , HCD , DIV , 印刷Ｆ) as jm1 on jm1.NENDO=tb1.年度 and jm1.TCD=tb1.都道府県番号 and jm1.DIV='K'"
        '和暦
        sqlCmd = sqlCmd & " left join GENGO as gm1 on gm1.SDATE <= '" & (gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & (gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        ' gm2 is the era containing gﾈﾝｹﾞﾂ.
        sqlCmd = sqlCmd & " left join GENGO as gm2 on gm2.SDATE <= '" & (gﾈﾝｹﾞﾂ).ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & (gﾈﾝｹﾞﾂ).ToString("yyyyMMdd") & "'"
        ' gm3 is the era containing STDate, so the start month shown next to stuki can fall in a
        ' different era from gﾈﾝｹﾞﾂ.
        sqlCmd = sqlCmd & " left join GENGO as gm3 on gm3.SDATE <= '" & STDate.ToString("yyyyMMdd") & "' AND gm3.EDATE >= '" & STDate.ToString("yyyyMMdd") & "'"
        '和暦
        sqlCmd = sqlCmd & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()

        ' Rows reach PrintExec sorted by insurer number within the single prefecture selected
        ' above.
        sqlCmd = sqlCmd & " ORDER BY " & " tb1.保険者番号 ASC"
        sqlCmd = sqlCmd & ";"
        Try
            ' The report name passed here is the one also used as the prefix of any rethrown error
            ' message.
            If PrintExec("基安印", sqlCmd) = True Then
                基安印_Print = True
            End If

        Catch ex As Exception
            ' The name is joined to the message with no separator, and the original exception is
            ' kept as InnerException.
            Throw New Exception("基安印" & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "CHERR印"
    ''' <summary>
    ''' Prints check-result rows from CHERR, with a title chosen from gskbn1.
    ''' </summary>
    Public Function CHERR印_Print() As Boolean
        CHERR印_Print = False

        Dim sqlCmd As String = ""
        ' TITLE stays empty unless gskbn1 matches one of the cases below.
        Dim TITLE As String = ""
        '表題作成-------------------
        Select Case gskbn1
            Case "K"
                TITLE = "保険基盤チェック結果"
            Case "T"
                TITLE = "交付決定チェック結果"
            Case "J"
                TITLE = "保健事業チェック結果"
            Case "H"
                TITLE = "変更決定チェック結果"
        End Select

        'SELECT弾き項目------------------------
        sqlCmd = "select "
        sqlCmd = sqlCmd & " tb1.TCD as tb1_TCD"
        sqlCmd = sqlCmd & ",tb1.HCD as tb1_HCD"
        sqlCmd = sqlCmd & ",tb1.NENDO as tb1_NENDO"
        sqlCmd = sqlCmd & ",tb1.ERRCD as tb1_ERRCD"
        sqlCmd = sqlCmd & ",tb1.様式 as tb1_様式"
        sqlCmd = sqlCmd & ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容"
        sqlCmd = sqlCmd & ",tb1.左辺 as tb1_左辺"
        sqlCmd = sqlCmd & ",tb1.右辺 as tb1_右辺"
        sqlCmd = sqlCmd & ",tb1.正誤 as tb1_正誤"
        '表題
        sqlCmd = sqlCmd & ",'" & TITLE & "' as tb1_TITLE"

        'SELECTHM1-------------------------------------
        sqlCmd = sqlCmd & ", hm1.TNM as hm1_TNM"
        sqlCmd = sqlCmd & ", hm1.HNM as hm1_HNM"
        'SELECTTM1-------------------------------------
        sqlCmd = sqlCmd & ", tm1.TNM as tm1_TNM"
        'SELECTHM1-------------------------------------
        sqlCmd = sqlCmd & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        'SELECT和暦1-------------------------------------
        sqlCmd = sqlCmd & ", gm1.GENGO as gm1_GENGO"
        sqlCmd = sqlCmd & ", gm1.SDATE as gm1_SDATE"
        'SELECT和暦2-------------------------------------
        sqlCmd = sqlCmd & ", gm2.GENGO as gm2_GENGO"
        sqlCmd = sqlCmd & ", gm2.SDATE as gm2_SDATE"

        ' CHERR rows drive this report. The joins below only add names and never remove rows.
        sqlCmd = sqlCmd & " from CHERR as tb1"

        sqlCmd = sqlCmd & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        sqlCmd = sqlCmd & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        '和暦
        If gﾈﾝﾄﾞ = "2019/01/01" Then
            ' For that year only, the era lookup uses the date five months later. For example,
            ' 2019/01/01 becomes 2019/06/01, or 20190601 in the SQL.
            sqlCmd = sqlCmd & " left join GENGO as gm1 on gm1.SDATE <= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        Else
            ' Every other year looks up the era containing gﾈﾝﾄﾞ itself.
            sqlCmd = sqlCmd & " left join GENGO as gm1 on gm1.SDATE <= '" & (gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & (gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"
        End If

        ' gm2 gets the same lookup as in the other reports and is not shifted.
        sqlCmd = sqlCmd & " left join GENGO as gm2 on gm2.SDATE <= '" & (gﾈﾝｹﾞﾂ).ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & (gﾈﾝｹﾞﾂ).ToString("yyyyMMdd") & "'"
        '和暦

        sqlCmd = sqlCmd & " where errcd <> ''"
        ' No prefecture or insurer filter applies here. Every CHERR row whose errcd is non-empty
        ' and non-NULL is printed, ordered by prefecture, insurer, KBN, then error code.
        sqlCmd = sqlCmd & " order by tb1.tcd , tb1.hcd , tb1.kbn , tb1.errcd"
        sqlCmd = sqlCmd & ";"

        Try
            ' The outcome is passed through as in 基安印_Print.
            If PrintExec("CHERR印", sqlCmd) = True Then
                CHERR印_Print = True
            End If

        Catch ex As Exception
            ' Failures are rethrown with the prefix CHERR印.
            Throw New Exception("CHERR印" & ex.Message, ex)
        End Try


    End Function

#End Region

#Region "CHERR印2"
    ''' <summary>
    ''' Like CHERR印_Print, but limited to one prefecture and insurer and to rows whose status flag
    ''' is set. KBN and 正誤 filters are added when the globals hold them. The era lookup uses gﾈﾝﾄﾞ
    ''' without the five-month shift.
    ''' </summary>
    Public Function CHERR印2_Print() As Boolean
        CHERR印2_Print = False

        Dim sqlCmd As String = ""
        ' An unmatched gskbn1 leaves the title empty here too.
        Dim TITLE As String = ""
        '表題作成-------------------
        Select Case gskbn1
            Case "K"
                TITLE = "保険基盤チェック結果"
            Case "T"
                TITLE = "交付決定チェック結果"
            Case "J"
                TITLE = "保健事業チェック結果"
            Case "H"
                TITLE = "変更決定チェック結果"
        End Select

        'SELECT弾き項目------------------------
        sqlCmd = "select "
        ' The SELECT list matches CHERR印_Print, so both reports yield the same column names.
        sqlCmd = sqlCmd & " tb1.TCD as tb1_TCD"
        sqlCmd = sqlCmd & ",tb1.HCD as tb1_HCD"
        sqlCmd = sqlCmd & ",tb1.NENDO as tb1_NENDO"
        sqlCmd = sqlCmd & ",tb1.ERRCD as tb1_ERRCD"
        sqlCmd = sqlCmd & ",tb1.様式 as tb1_様式"
        sqlCmd = sqlCmd & ",tb1.ﾁｪｯｸ内容 as tb1_ﾁｪｯｸ内容"
        sqlCmd = sqlCmd & ",tb1.左辺 as tb1_左辺"
        sqlCmd = sqlCmd & ",tb1.右辺 as tb1_右辺"
        sqlCmd = sqlCmd & ",tb1.正誤 as tb1_正誤"
        '表題
        sqlCmd = sqlCmd & ",'" & TITLE & "' as tb1_TITLE"

        'SELECTHM1-------------------------------------
        sqlCmd = sqlCmd & ", hm1.TNM as hm1_TNM"
        sqlCmd = sqlCmd & ", hm1.HNM as hm1_HNM"
        'SELECTTM1-------------------------------------
        sqlCmd = sqlCmd & ", tm1.TNM as tm1_TNM"
        'SELECTHM1-------------------------------------
        sqlCmd = sqlCmd & ", case when hm1.oldhcd > 0 then to_char(hm1.oldhcd,'FM000') else to_char(hm1.hcd,'FM000') end as hm1_hcd"
        'SELECT和暦1-------------------------------------
        sqlCmd = sqlCmd & ", gm1.GENGO as gm1_GENGO"
        sqlCmd = sqlCmd & ", gm1.SDATE as gm1_SDATE"
        'SELECT和暦2-------------------------------------
        sqlCmd = sqlCmd & ", gm2.GENGO as gm2_GENGO"
        sqlCmd = sqlCmd & ", gm2.SDATE as gm2_SDATE"

        ' The WHERE clause below keeps a row only if a 調状況Ｆ row for the same year, prefecture and
        ' insurer with DIV equal to gskbn1 has ﾁｪｯｸＦ = 1. With no such row the subquery is NULL
        ' and the row is excluded. LIMIT 1 takes just one row when several match.
        sqlCmd = sqlCmd & " from CHERR as tb1"

        sqlCmd = sqlCmd & " left join 保険者マスタ as hm1 on hm1.TCD = tb1.TCD and  hm1.HCD = tb1.HCD"
        sqlCmd = sqlCmd & " left join 都道府県ﾏｽﾀ as tm1 on tm1.TCD = tb1.TCD"
        '和暦
        sqlCmd = sqlCmd & " left join GENGO as gm1 on gm1.SDATE <= '" & (gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND gm1.EDATE >= '" & (gﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'"

        sqlCmd = sqlCmd & " left join GENGO as gm2 on gm2.SDATE <= '" & (gﾈﾝｹﾞﾂ).ToString("yyyyMMdd") & "' AND gm2.EDATE >= '" & (gﾈﾝｹﾞﾂ).ToString("yyyyMMdd") & "'"
        '和暦

        sqlCmd = sqlCmd & "  where (Select ﾁｪｯｸＦ from 調状況Ｆ where  NENDO = tb1.NENDO  And  TCD = tb1.TCD  And  HCD = tb1.HCD  And  DIV =" & "  '" & Replace(gskbn1, "'", "''") & "'" & " LIMIT 1) = 1"

        ' The prefecture and insurer numbers are appended as unquoted numeric literals.
        sqlCmd = sqlCmd & " And  tb1.TCD =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        sqlCmd = sqlCmd & "  And  tb1.HCD =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString()

        ' A gikbn2 of zero means all KBN values are included.
        If gikbn2 <> 0 Then
            sqlCmd = sqlCmd & "  And  tb1.KBN =  " & gikbn2.ToString()
        End If

        ' An empty gskbn3 includes every 正誤 value. Otherwise single quotes are doubled, so O'K is
        ' sent as 'O''K'.
        If gskbn3 <> "" Then
            sqlCmd = sqlCmd & "  And  tb1.正誤 =  " & "'" & Replace(gskbn3, "'", "''") & "'"
        End If

        ' The ordering matches CHERR印_Print. With prefecture and insurer fixed, it sorts by KBN
        ' then error code.
        sqlCmd = sqlCmd & "  order by tb1.tcd,tb1.hcd,tb1.kbn,tb1.errcd"
        sqlCmd = sqlCmd & ";"

        Try
            ' True is returned only when PrintExec returns True.
            If PrintExec("CHERR印2", sqlCmd) = True Then
                CHERR印2_Print = True
            End If


        Catch ex As Exception
            ' Errors carry the prefix CHERR印2, which tells them apart from CHERR印.
            Throw New Exception("CHERR印2" & ex.Message, ex)
        End Try

    End Function
#End Region


End Class
