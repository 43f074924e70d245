' Exports one year's joined rows from 様式21HF3 and 様式21HF32 to a CSV file at a caller-given path in
' code page 932 (Japanese Shift_JIS), either for one insurer or for every insurer flagged in
' 保険者マスタ. The single function builds the SQL text and writes a fixed 72-column header. It then
' streams the reader's rows, formatting three key columns, a name column and four parallel groups
' of 17 value columns per row. It relies on the shared members DBC, OUTCNT and CHKCNT: OUTCNT
' counts the rows written in this call and, when nonzero at the end, is added to CHKCNT, while a
' zero count deletes the file. Option Strict Off allows the late-bound reader values such as
' .Length and the comparison of 年度 with a date string.
Option Strict Off
Option Explicit On

Imports CHKIB.COMMON
Imports CHKIB.ExcelOUT
Imports CHKIB.ERRCLASS

Imports System.Data.Odbc
Imports System.IO
Imports System.IO.Directory
Imports System.Text

Partial Public Class CSVCLASS

#Region "基21F3CSV出力"
    ''' <summary>
    ''' Returns True when the export finishes; a failure never returns False but surfaces as an
    ''' exception wrapped with the function name. g選択 chooses the filter: 0 for the single insurer
    ''' in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 for all insurers whose master row has SEL=1.
    ''' </summary>
    Public Function 基21F3CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DBR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim RECdata As String = ""
        ' True while the writer is open and not yet closed inside Try; Finally uses it to close
        ' the writer only when Try did not.
        Dim fl21F3 As Boolean = False
        '-----------------------------------------------------------------
        '取得SQL作成
        '-----------------------------------------------------------------

        SQLtxt = "select "
        ' Key columns come only from tb1; the join conditions make tb2 carry the same three
        ' values.
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' Four groups follow, one per column suffix 01 to 04, each with nine tb1 columns then
        ' eight tb2 columns. The aliases keep the table prefix so the reader can address each
        ' column by name. Suffixes 01 to 04 feed the header groups with no letter, A, B and C.
        SQLtxt += ",tb1.H01001 As tb1_H01001"
        SQLtxt += ",tb1.H07101 As tb1_H07101"
        SQLtxt += ",tb1.H07801 As tb1_H07801"
        SQLtxt += ",tb1.H07901 As tb1_H07901"
        SQLtxt += ",tb1.H08001 As tb1_H08001"
        SQLtxt += ",tb1.H08101 As tb1_H08101"
        SQLtxt += ",tb1.H08801 As tb1_H08801"
        SQLtxt += ",tb1.H08901 As tb1_H08901"
        SQLtxt += ",tb1.H09001 As tb1_H09001"
        SQLtxt += ",tb2.H09101 As tb2_H09101"
        SQLtxt += ",tb2.H09801 As tb2_H09801"
        SQLtxt += ",tb2.H09901 As tb2_H09901"
        SQLtxt += ",tb2.H10001 As tb2_H10001"
        SQLtxt += ",tb2.H10101 As tb2_H10101"
        SQLtxt += ",tb2.H10801 As tb2_H10801"
        SQLtxt += ",tb2.H10901 As tb2_H10901"
        SQLtxt += ",tb2.H11001 As tb2_H11001"

        SQLtxt += ",tb1.H01002 As tb1_H01002"
        SQLtxt += ",tb1.H07102 As tb1_H07102"
        SQLtxt += ",tb1.H07802 As tb1_H07802"
        SQLtxt += ",tb1.H07902 As tb1_H07902"
        SQLtxt += ",tb1.H08002 As tb1_H08002"
        SQLtxt += ",tb1.H08102 As tb1_H08102"
        SQLtxt += ",tb1.H08802 As tb1_H08802"
        SQLtxt += ",tb1.H08902 As tb1_H08902"
        SQLtxt += ",tb1.H09002 As tb1_H09002"
        SQLtxt += ",tb2.H09102 As tb2_H09102"
        SQLtxt += ",tb2.H09802 As tb2_H09802"
        SQLtxt += ",tb2.H09902 As tb2_H09902"
        SQLtxt += ",tb2.H10002 As tb2_H10002"
        SQLtxt += ",tb2.H10102 As tb2_H10102"
        SQLtxt += ",tb2.H10802 As tb2_H10802"
        SQLtxt += ",tb2.H10902 As tb2_H10902"
        SQLtxt += ",tb2.H11002 As tb2_H11002"

        SQLtxt += ",tb1.H01003 As tb1_H01003"
        SQLtxt += ",tb1.H07103 As tb1_H07103"
        SQLtxt += ",tb1.H07803 As tb1_H07803"
        SQLtxt += ",tb1.H07903 As tb1_H07903"
        SQLtxt += ",tb1.H08003 As tb1_H08003"
        SQLtxt += ",tb1.H08103 As tb1_H08103"
        SQLtxt += ",tb1.H08803 As tb1_H08803"
        SQLtxt += ",tb1.H08903 As tb1_H08903"
        SQLtxt += ",tb1.H09003 As tb1_H09003"
        SQLtxt += ",tb2.H09103 As tb2_H09103"
        SQLtxt += ",tb2.H09803 As tb2_H09803"
        SQLtxt += ",tb2.H09903 As tb2_H09903"
        SQLtxt += ",tb2.H10003 As tb2_H10003"
        SQLtxt += ",tb2.H10103 As tb2_H10103"
        SQLtxt += ",tb2.H10803 As tb2_H10803"
        SQLtxt += ",tb2.H10903 As tb2_H10903"
        SQLtxt += ",tb2.H11003 As tb2_H11003"

        SQLtxt += ",tb1.H01004 As tb1_H01004"
        SQLtxt += ",tb1.H07104 As tb1_H07104"
        SQLtxt += ",tb1.H07804 As tb1_H07804"
        SQLtxt += ",tb1.H07904 As tb1_H07904"
        SQLtxt += ",tb1.H08004 As tb1_H08004"
        SQLtxt += ",tb1.H08104 As tb1_H08104"
        SQLtxt += ",tb1.H08804 As tb1_H08804"
        SQLtxt += ",tb1.H08904 As tb1_H08904"
        SQLtxt += ",tb1.H09004 As tb1_H09004"
        SQLtxt += ",tb2.H09104 As tb2_H09104"
        SQLtxt += ",tb2.H09804 As tb2_H09804"
        SQLtxt += ",tb2.H09904 As tb2_H09904"
        SQLtxt += ",tb2.H10004 As tb2_H10004"
        SQLtxt += ",tb2.H10104 As tb2_H10104"
        SQLtxt += ",tb2.H10804 As tb2_H10804"
        SQLtxt += ",tb2.H10904 As tb2_H10904"
        SQLtxt += ",tb2.H11004 As tb2_H11004"

        SQLtxt += " from 様式21HF3 As tb1 "
        ' Inner join, so a tb1 row with no tb2 row of the same year, prefecture and insurer is
        ' left out of the file.
        SQLtxt += " inner join 様式21HF32 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"

        ' The year is compared as quoted text with single quotes doubled, so an input of 20'19
        ' becomes '20''19'.
        SQLtxt += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  "
        ' Prefecture and insurer numbers go through Val and are inserted as bare numbers:
        ' Val("12a") gives 12 and non-numeric text gives 0.
        SQLtxt += " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  "
        ' g選択 is written into the SQL as a literal, so the database evaluates the branch choice.
        ' With g選択=1 the text reads (1=0 and ...) or (1=1 and ...), leaving only the master-flag
        ' branch. Any value other than 0 or 1 makes both branches false and returns no rows.
        SQLtxt += " and   ((" & g選択 & "=0"
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        SQLtxt += "  or  (" & g選択 & "=1"
        ' The scalar subquery reads SEL from the master row matching this row's prefecture and
        ' insurer; with no master row it yields null, the comparison is not true and the row is
        ' excluded.
        SQLtxt += " and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号  "
        SQLtxt += " and   HCD=tb1.保険者番号)=1)) "
        ' Rows come out sorted by the three key columns, so insurers appear in ascending number
        ' order within the file.
        SQLtxt += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基21F3CSV出力 = False
        ' Opened before Try with append False, so an existing file is overwritten. If opening
        ' fails, the exception leaves without the wrapping, the OUTCNT reset or the cleanup in
        ' Finally.
        Dim SW As StreamWriter = New StreamWriter(pPATH, False, Encoding.GetEncoding(932))
        fl21F3 = True

        Try
            '-----------------------------------------------------------------------
            'ヘッダー作成
            '-----------------------------------------------------------------------
            Dim RECbody As String = ""
            ' Header: four key columns, then 17 labels repeated with suffixes none, A, B and C,
            ' matching the data order below, for 72 columns in all.
            RECbody = RECbody & DQ & "年度" & DQ
            RECbody = RECbody & COMMA & DQ & "都道府県番号" & DQ
            RECbody = RECbody & COMMA & DQ & "市町村番号" & DQ
            RECbody = RECbody & COMMA & DQ & "市町村名" & DQ

            RECbody = RECbody & COMMA & DQ & "#070" & DQ
            RECbody = RECbody & COMMA & DQ & "#071" & DQ
            RECbody = RECbody & COMMA & DQ & "#078" & DQ
            RECbody = RECbody & COMMA & DQ & "#079" & DQ
            RECbody = RECbody & COMMA & DQ & "#080" & DQ
            RECbody = RECbody & COMMA & DQ & "#081" & DQ
            RECbody = RECbody & COMMA & DQ & "#088" & DQ
            RECbody = RECbody & COMMA & DQ & "#089" & DQ
            RECbody = RECbody & COMMA & DQ & "#090" & DQ
            RECbody = RECbody & COMMA & DQ & "#091" & DQ
            RECbody = RECbody & COMMA & DQ & "#098" & DQ
            RECbody = RECbody & COMMA & DQ & "#099" & DQ
            RECbody = RECbody & COMMA & DQ & "#100" & DQ
            RECbody = RECbody & COMMA & DQ & "#101" & DQ
            RECbody = RECbody & COMMA & DQ & "#108" & DQ
            RECbody = RECbody & COMMA & DQ & "#109" & DQ
            RECbody = RECbody & COMMA & DQ & "#110" & DQ

            RECbody = RECbody & COMMA & DQ & "#070A" & DQ
            RECbody = RECbody & COMMA & DQ & "#071A" & DQ
            RECbody = RECbody & COMMA & DQ & "#078A" & DQ
            RECbody = RECbody & COMMA & DQ & "#079A" & DQ
            RECbody = RECbody & COMMA & DQ & "#080A" & DQ
            RECbody = RECbody & COMMA & DQ & "#081A" & DQ
            RECbody = RECbody & COMMA & DQ & "#088A" & DQ
            RECbody = RECbody & COMMA & DQ & "#089A" & DQ
            RECbody = RECbody & COMMA & DQ & "#090A" & DQ
            RECbody = RECbody & COMMA & DQ & "#091A" & DQ
            RECbody = RECbody & COMMA & DQ & "#098A" & DQ
            RECbody = RECbody & COMMA & DQ & "#099A" & DQ
            RECbody = RECbody & COMMA & DQ & "#100A" & DQ
            RECbody = RECbody & COMMA & DQ & "#101A" & DQ
            RECbody = RECbody & COMMA & DQ & "#108A" & DQ
            RECbody = RECbody & COMMA & DQ & "#109A" & DQ
            RECbody = RECbody & COMMA & DQ & "#110A" & DQ

            RECbody = RECbody & COMMA & DQ & "#070B" & DQ
            RECbody = RECbody & COMMA & DQ & "#071B" & DQ
            RECbody = RECbody & COMMA & DQ & "#078B" & DQ
            RECbody = RECbody & COMMA & DQ & "#079B" & DQ
            RECbody = RECbody & COMMA & DQ & "#080B" & DQ
            RECbody = RECbody & COMMA & DQ & "#081B" & DQ
            RECbody = RECbody & COMMA & DQ & "#088B" & DQ
            RECbody = RECbody & COMMA & DQ & "#089B" & DQ
            RECbody = RECbody & COMMA & DQ & "#090B" & DQ
            RECbody = RECbody & COMMA & DQ & "#091B" & DQ
            RECbody = RECbody & COMMA & DQ & "#098B" & DQ
            RECbody = RECbody & COMMA & DQ & "#099B" & DQ
            RECbody = RECbody & COMMA & DQ & "#100B" & DQ
            RECbody = RECbody & COMMA & DQ & "#101B" & DQ
            RECbody = RECbody & COMMA & DQ & "#108B" & DQ
            RECbody = RECbody & COMMA & DQ & "#109B" & DQ
            RECbody = RECbody & COMMA & DQ & "#110B" & DQ

            RECbody = RECbody & COMMA & DQ & "#070C" & DQ
            RECbody = RECbody & COMMA & DQ & "#071C" & DQ
            RECbody = RECbody & COMMA & DQ & "#078C" & DQ
            RECbody = RECbody & COMMA & DQ & "#079C" & DQ
            RECbody = RECbody & COMMA & DQ & "#080C" & DQ
            RECbody = RECbody & COMMA & DQ & "#081C" & DQ
            RECbody = RECbody & COMMA & DQ & "#088C" & DQ
            RECbody = RECbody & COMMA & DQ & "#089C" & DQ
            RECbody = RECbody & COMMA & DQ & "#090C" & DQ
            RECbody = RECbody & COMMA & DQ & "#091C" & DQ
            RECbody = RECbody & COMMA & DQ & "#098C" & DQ
            RECbody = RECbody & COMMA & DQ & "#099C" & DQ
            RECbody = RECbody & COMMA & DQ & "#100C" & DQ
            RECbody = RECbody & COMMA & DQ & "#101C" & DQ
            RECbody = RECbody & COMMA & DQ & "#108C" & DQ
            RECbody = RECbody & COMMA & DQ & "#109C" & DQ
            RECbody = RECbody & COMMA & DQ & "#110C" & DQ

            ' The header is written before the query runs, so a query failure still leaves a file
            ' for Finally to delete.
            SW.WriteLine(RECbody)

            ' Reset before the query so the test in Finally only sees rows written by this call.
            OUTCNT = 0
            ' DBC.ExecuteSql2 runs the assembled text and returns the reader consumed row by row
            ' below.
            DBR = DBC.ExecuteSql2(SQLtxt)
            ' With no rows only the header is written; OUTCNT stays 0 and Finally deletes the
            ' file.
            If DBR.HasRows Then
                '-----------------------------------------------------------------------
                'データセット
                '-----------------------------------------------------------------------
                Do Until DBR.Read() = False
                    Dim s年度 As Date = DBR("tb1_年度")
                    RECdata = ""
                    ' Late-bound comparison of the 年度 value with a date string. For exactly
                    ' 2019/01/01 the date is moved five months forward, to 2019/06/01, before
                    ' GetWareki2 formats it with the pattern ggJJ年度; every other date is formatted
                    ' as read.
                    If DBR("tb1_年度") = "2019/01/01" Then
                        RECdata = RECdata & DQ & GetWareki2(DateAdd("M", 5, DBR("tb1_年度")), "ggJJ年度") & DQ
                    Else
                        RECdata = RECdata & DQ & GetWareki2(DBR("tb1_年度"), "ggJJ年度") & DQ
                    End If
                    ' Zero-padded codes: prefecture 3 becomes 03 and insurer 7 becomes 007, while
                    ' values wider than the pattern keep all their digits.
                    RECdata = RECdata & COMMA & Val(DBR("tb1_都道府県番号")).ToString("00")
                    RECdata = RECdata & COMMA & Val(DBR("tb1_保険者番号")).ToString("000")
                    ' The name column is whatever Refer returns for HNM in 保険者マスタ under this
                    ' prefecture and insurer, wrapped in quotes without doubling any inner quotes.
                    RECdata = RECdata & COMMA & DQ & Refer("保険者マスタ", "HNM", "TCD=" & DBR("tb1_都道府県番号") & " AND " & "HCD" & "=" & DBR("tb1_保険者番号")) & DQ

                    '#070
                    RECdata = RECdata & COMMA & If(Not IsDBNull(DBR("tb1_H01001")) AndAlso DBR("tb1_H01001").Length > 0, DQ & Replace(CStr(DBR("tb1_H01001")), """", """""") & DQ, "")
                    ' The text column written just before this one is quoted with inner quotes
                    ' doubled (ab"c becomes "ab""c") and left empty when null or zero-length.
                    ' IsDBNull is tested first with AndAlso, so .Length is never taken on a null.
                    ' The numeric columns that follow are unquoted.
                    RECdata = RECdata & COMMA & DBR("tb1_H07101")
                    ' Int rounds toward negative infinity, so 3.7 becomes 3 and -3.7 becomes -4.
                    ' Only the H078, H079, H080, H088, H089 and H090 columns of each group are
                    ' truncated; the rest are written as read.
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07801"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07901"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08001"))
                    RECdata = RECdata & COMMA & DBR("tb1_H08101")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08801"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08901"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H09001"))
                    ' From here to the end of the group the values come from tb2.
                    RECdata = RECdata & COMMA & DBR("tb2_H09101")
                    RECdata = RECdata & COMMA & DBR("tb2_H09801")
                    RECdata = RECdata & COMMA & DBR("tb2_H09901")
                    RECdata = RECdata & COMMA & DBR("tb2_H10001")
                    RECdata = RECdata & COMMA & DBR("tb2_H10101")
                    RECdata = RECdata & COMMA & DBR("tb2_H10801")
                    RECdata = RECdata & COMMA & DBR("tb2_H10901")
                    RECdata = RECdata & COMMA & DBR("tb2_H11001")

                    '#070A
                    RECdata = RECdata & COMMA & If(Not IsDBNull(DBR("tb1_H01002")) AndAlso DBR("tb1_H01002").Length > 0, DQ & Replace(CStr(DBR("tb1_H01002")), """", """""") & DQ, "")
                    ' Same 17-column layout for suffix 02, feeding the A header group.
                    RECdata = RECdata & COMMA & DBR("tb1_H07102")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07802"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07902"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08002"))
                    RECdata = RECdata & COMMA & DBR("tb1_H08102")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08802"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08902"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H09002"))
                    RECdata = RECdata & COMMA & DBR("tb2_H09102")
                    RECdata = RECdata & COMMA & DBR("tb2_H09802")
                    RECdata = RECdata & COMMA & DBR("tb2_H09902")
                    RECdata = RECdata & COMMA & DBR("tb2_H10002")
                    RECdata = RECdata & COMMA & DBR("tb2_H10102")
                    RECdata = RECdata & COMMA & DBR("tb2_H10802")
                    RECdata = RECdata & COMMA & DBR("tb2_H10902")
                    RECdata = RECdata & COMMA & DBR("tb2_H11002")

                    '#070B
                    RECdata = RECdata & COMMA & If(Not IsDBNull(DBR("tb1_H01003")) AndAlso DBR("tb1_H01003").Length > 0, DQ & Replace(CStr(DBR("tb1_H01003")), """", """""") & DQ, "")
                    ' Same layout for suffix 03, feeding the B header group.
                    RECdata = RECdata & COMMA & DBR("tb1_H07103")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07803"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07903"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08003"))
                    RECdata = RECdata & COMMA & DBR("tb1_H08103")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08803"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08903"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H09003"))
                    RECdata = RECdata & COMMA & DBR("tb2_H09103")
                    RECdata = RECdata & COMMA & DBR("tb2_H09803")
                    RECdata = RECdata & COMMA & DBR("tb2_H09903")
                    RECdata = RECdata & COMMA & DBR("tb2_H10003")
                    RECdata = RECdata & COMMA & DBR("tb2_H10103")
                    RECdata = RECdata & COMMA & DBR("tb2_H10803")
                    RECdata = RECdata & COMMA & DBR("tb2_H10903")
                    RECdata = RECdata & COMMA & DBR("tb2_H11003")

                    '#070C
                    RECdata = RECdata & COMMA & If(Not IsDBNull(DBR("tb1_H01004")) AndAlso DBR("tb1_H01004").Length > 0, DQ & Replace(CStr(DBR("tb1_H01004")), """", """""") & DQ, "")
                    ' Same layout for suffix 04, feeding the C header group.
                    RECdata = RECdata & COMMA & DBR("tb1_H07104")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07804"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H07904"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08004"))
                    RECdata = RECdata & COMMA & DBR("tb1_H08104")
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08804"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H08904"))
                    RECdata = RECdata & COMMA & Int(DBR("tb1_H09004"))
                    RECdata = RECdata & COMMA & DBR("tb2_H09104")
                    RECdata = RECdata & COMMA & DBR("tb2_H09804")
                    RECdata = RECdata & COMMA & DBR("tb2_H09904")
                    RECdata = RECdata & COMMA & DBR("tb2_H10004")
                    RECdata = RECdata & COMMA & DBR("tb2_H10104")
                    RECdata = RECdata & COMMA & DBR("tb2_H10804")
                    RECdata = RECdata & COMMA & DBR("tb2_H10904")
                    RECdata = RECdata & COMMA & DBR("tb2_H11004")

                    ' The finished line passes through CNM_CUT before writing, and OUTCNT counts
                    ' only the lines actually written.
                    SW.WriteLine(CNM_CUT(RECdata))
                    OUTCNT = OUTCNT + 1
                Loop
            End If

            ' Closed here on success, then the flag is cleared so Finally does not close the
            ' writer a second time.
            SW.Close()
            '-----------------------------------------------------------------
            '返値Set
            '-----------------------------------------------------------------
            fl21F3 = False

        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partial file and skip adding to CHKCNT.
            OUTCNT = 0
            ' Rethrown with the function name prefixed and the original kept as the inner
            ' exception, so the True assignment after the Try block is reached only on success.
            Throw New Exception("基21F3CSV出力 " & ex.Message, ex)
        Finally
            ' Still true only when Try stopped before its own Close, which happens after an
            ' exception.
            If fl21F3 = True Then
                SW.Close()
            End If
            ' With no data rows, the header-only file is removed. This also happens when an
            ' exception occurs, because Catch sets OUTCNT to 0: a partial file is removed too and
            ' nothing is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                ' The header goes with the file, so the caller finds no file rather than a
                ' header-only one.
                System.IO.File.Delete(pPATH)
            Else
                ' Otherwise the rows written to this file are added to CHKCNT.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file decision, whether or not the loop
            ' finished.
            If DBR IsNot Nothing Then DBR.Dispose()

        End Try

        基21F3CSV出力 = True
    End Function


#End Region
End Class
