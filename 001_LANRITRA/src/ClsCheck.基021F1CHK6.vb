' Two checks run against joined rows of the tables 様式21HF1 and 様式21HF12, matched on year,
' prefecture and insurer number, and append one result row per joined record to the shared grid
' array CHERRW, counted by OUTCNT. Both functions read the same globals: gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ,
' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and the data access object dbj. Every matched record is written out, whether it
' passes or fails, and each comparison only marks a cell with ○ or ×. Every check writes four
' cells 84 columns apart: a check code, a left value, a right value and a mark that is ○ when left
' >= right.
Imports System.Data.Odbc
Imports System.Math
Partial Public Class ClsCheck

    ''' <summary>
    ''' Compares the 301 to 304 and 401 to 404 items. Each has two checks: tb1.H01xxx against
    ''' tb2.H05xxx, and tb2.H02xxx against tb2.H06xxx. Returns True once all rows are written; on
    ''' any failure it throws instead of returning False.
    ''' </summary>
    Public Function 基021F1CHK6(ByVal g選択 As Integer) As Boolean
        Dim myReader As OdbcDataReader = Nothing    'ﾃﾞｰﾀﾘｰﾀﾞｰ
        Dim strSQL As String = ""
        '.................................................................. 20151104
        strSQL = "SELECT "
        ' Each column is aliased with a table prefix, so the reader can tell tb1 and tb2 fields
        ' apart by name below.
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ", tb1.H01301 As tb1_H01301"
        strSQL &= ", tb1.H01302 As tb1_H01302"
        strSQL &= ", tb1.H01303 As tb1_H01303"
        strSQL &= ", tb1.H01304 As tb1_H01304"
        strSQL &= ", tb1.H01401 As tb1_H01401"
        strSQL &= ", tb1.H01402 As tb1_H01402"
        strSQL &= ", tb1.H01403 As tb1_H01403"
        strSQL &= ", tb1.H01404 As tb1_H01404"
        strSQL &= ", tb2.H05301 As tb2_H05301"
        strSQL &= ", tb2.H02301 As tb2_H02301"
        strSQL &= ", tb2.H06301 As tb2_H06301"
        strSQL &= ", tb2.H05302 As tb2_H05302"
        strSQL &= ", tb2.H02302 As tb2_H02302"
        strSQL &= ", tb2.H06302 As tb2_H06302"
        strSQL &= ", tb2.H05303 As tb2_H05303"
        strSQL &= ", tb2.H02303 As tb2_H02303"
        strSQL &= ", tb2.H06303 As tb2_H06303"
        strSQL &= ", tb2.H05304 As tb2_H05304"
        strSQL &= ", tb2.H02304 As tb2_H02304"
        strSQL &= ", tb2.H06304 As tb2_H06304"
        strSQL &= ", tb2.H05401 As tb2_H05401"
        strSQL &= ", tb2.H02401 As tb2_H02401"
        strSQL &= ", tb2.H06401 As tb2_H06401"
        strSQL &= ", tb2.H05402 As tb2_H05402"
        strSQL &= ", tb2.H02402 As tb2_H02402"
        strSQL &= ", tb2.H06402 As tb2_H06402"
        strSQL &= ", tb2.H05403 As tb2_H05403"
        strSQL &= ", tb2.H02403 As tb2_H02403"
        strSQL &= ", tb2.H06403 As tb2_H06403"
        strSQL &= ", tb2.H05404 As tb2_H05404"
        strSQL &= ", tb2.H02404 As tb2_H02404"
        strSQL &= ", tb2.H06404 As tb2_H06404"
        strSQL &= " FROM 様式21HF1 As tb1 "
        ' The inner join drops any record that exists in only one of the two tables, so such
        ' records get no result row.
        strSQL &= " INNER JOIN 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The year is quoted as a text literal, while the prefecture and insurer numbers are
        ' inlined unquoted. With g選択=0 the filter reads "(0=0 AND tb1.保険者番号=N) OR (0=1 AND ...)",
        ' so only the single insurer N matches. With 1, every insurer whose master row has SEL=1
        ' matches. Any other value makes both branches false, so no rows are returned.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        '
        基021F1CHK6 = False
        Try
            ' The reader is held in myReader, so the Finally block can still dispose it if the
            ' query or a row read throws.
            myReader = dbj.ExecuteSql2(strSQL)

            ' With no rows the loop is skipped, OUTCNT and CHERRW stay unchanged, and the function
            ' still returns True.
            If myReader.HasRows = True Then
                Do Until myReader.Read = False
                    ' For each record, OUTCNT is bumped and CHERRW is regrown before any cell is
                    ' written. ReDim Preserve may only change the last dimension, so the first
                    ' dimension stays 0 to 400 and the new row lands at index OUTCNT.
                    Dim w年度 As Date = myReader("tb1_年度")    '年度 

                    'ｴﾗｰ件数
                    OUTCNT = OUTCNT + 1

                    '抽出データをDATAGRIDに表示
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = myReader("tb1_年度")     '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = myReader("tb1_都道府県番号")     '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = myReader("tb1_保険者番号")     '保険者番号
                    ' Every row from this check gets pattern 1 and the same form name, so rows
                    ' from different checks differ only in the code and value columns filled
                    ' below.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 1   '様式番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"
                    ' Layout per check, using this one: the code goes in column 8, the left value
                    ' in 8+84=92, the right value in 8+168=176 and the mark in 8+252=260. Other
                    ' checks shift the base column, for example 12 gives 96, 180 and 264.
                    CHERRW(8, OUTCNT) = "K1F1254"
                    ' Val parses the field into a number and "#,0" adds group separators without
                    ' decimals, so 1234567 is shown as "1,234,567". This text is for display only;
                    ' the mark uses the raw field values.
                    CHERRW(92, OUTCNT) = Val(myReader("tb1_H01301")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(myReader("tb2_H05301")).ToString("#,0")
                    ' The raw reader values are compared with late binding, not the Val results.
                    ' Equal values count as a pass, for example 500 and 500 give ○, while 499
                    ' against 500 gives ×.
                    CHERRW(260, OUTCNT) = If(myReader("tb1_H01301") >= myReader("tb2_H05301"), "○", "×")
                    CHERRW(9, OUTCNT) = "K1F1255"
                    ' The second check of each item uses tb2 fields on both sides, H02 against
                    ' H06, one column to the right of the first check.
                    CHERRW(93, OUTCNT) = Val(myReader("tb2_H02301")).ToString("#,0")
                    CHERRW(177, OUTCNT) = Val(myReader("tb2_H06301")).ToString("#,0")
                    CHERRW(261, OUTCNT) = If(myReader("tb2_H02301") >= myReader("tb2_H06301"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1258"
                    CHERRW(96, OUTCNT) = Val(myReader("tb1_H01302")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(myReader("tb2_H05302")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(myReader("tb1_H01302") >= myReader("tb2_H05302"), "○", "×")
                    CHERRW(13, OUTCNT) = "K1F1259"
                    CHERRW(97, OUTCNT) = Val(myReader("tb2_H02302")).ToString("#,0")
                    CHERRW(181, OUTCNT) = Val(myReader("tb2_H06302")).ToString("#,0")
                    CHERRW(265, OUTCNT) = If(myReader("tb2_H02302") >= myReader("tb2_H06302"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1262"
                    CHERRW(100, OUTCNT) = Val(myReader("tb1_H01303")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(myReader("tb2_H05303")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(myReader("tb1_H01303") >= myReader("tb2_H05303"), "○", "×")
                    CHERRW(17, OUTCNT) = "K1F1263"
                    CHERRW(101, OUTCNT) = Val(myReader("tb2_H02303")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(myReader("tb2_H06303")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(myReader("tb2_H02303") >= myReader("tb2_H06303"), "○", "×")
                    CHERRW(20, OUTCNT) = "K1F1266"
                    CHERRW(104, OUTCNT) = Val(myReader("tb1_H01304")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(myReader("tb2_H05304")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(myReader("tb1_H01304") >= myReader("tb2_H05304"), "○", "×")
                    CHERRW(21, OUTCNT) = "K1F1267"
                    CHERRW(105, OUTCNT) = Val(myReader("tb2_H02304")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(myReader("tb2_H06304")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(myReader("tb2_H02304") >= myReader("tb2_H06304"), "○", "×")

                    ' The 401 to 404 items repeat the same two-check pattern with base columns 36
                    ' to 49. Columns 22 to 35 are left untouched by this function.
                    CHERRW(36, OUTCNT) = "K1F1282"
                    CHERRW(120, OUTCNT) = Val(myReader("tb1_H01401")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(myReader("tb2_H05401")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(myReader("tb1_H01401") >= myReader("tb2_H05401"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F1283"
                    CHERRW(121, OUTCNT) = Val(myReader("tb2_H02401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(myReader("tb2_H06401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(myReader("tb2_H02401") >= myReader("tb2_H06401"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1286"
                    CHERRW(124, OUTCNT) = Val(myReader("tb1_H01402")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(myReader("tb2_H05402")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(myReader("tb1_H01402") >= myReader("tb2_H05402"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F1287"
                    CHERRW(125, OUTCNT) = Val(myReader("tb2_H02402")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(myReader("tb2_H06402")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(myReader("tb2_H02402") >= myReader("tb2_H06402"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1290"
                    CHERRW(128, OUTCNT) = Val(myReader("tb1_H01403")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(myReader("tb2_H05403")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(myReader("tb1_H01403") >= myReader("tb2_H05403"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F1291"
                    CHERRW(129, OUTCNT) = Val(myReader("tb2_H02403")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(myReader("tb2_H06403")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(myReader("tb2_H02403") >= myReader("tb2_H06403"), "○", "×")
                    CHERRW(48, OUTCNT) = "K1F1294"
                    CHERRW(132, OUTCNT) = Val(myReader("tb1_H01404")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(myReader("tb2_H05404")).ToString("#,0")
                    CHERRW(300, OUTCNT) = If(myReader("tb1_H01404") >= myReader("tb2_H05404"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F1295"
                    CHERRW(133, OUTCNT) = Val(myReader("tb2_H02404")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(myReader("tb2_H06404")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(myReader("tb2_H02404") >= myReader("tb2_H06404"), "○", "×")

                Loop
            End If

            ' The reader is disposed and cleared on success, so the Finally test sees Nothing and
            ' does not dispose it twice.
            myReader.Dispose()
            myReader = Nothing
            '................................................................

        Catch ex As Exception
            ' The exception is rethrown with the function name prefixed and the original kept as
            ' the inner exception, so callers can tell which check failed.
            Throw New Exception("基021F1CHK6 " & ex.Message, ex)
        Finally
            ' This runs only when an exception left the reader open, because the success path has
            ' already set it to Nothing.
            If Not myReader Is Nothing Then
                myReader.Dispose()
            End If
        End Try
        '-------------------------------
        基021F1CHK6 = True
    End Function

    ''' <summary>
    ''' Compares the 501 to 504 items with two checks each, the same as the 3xx items in 基021F1CHK6.
    ''' The 701 to 704 items get one check each, tb1.H017xx against tb2.H057xx. The return and error
    ''' behaviour are the same.
    ''' </summary>
    Public Function 基021F1CHK7(ByVal g選択 As Integer) As Boolean
        Dim myReader As OdbcDataReader = Nothing    'ﾃﾞｰﾀﾘｰﾀﾞｰ
        Dim strSQL As String = ""
        '.................................................................. 20151105
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        ' Only H05 is selected from tb2 for the 7xx items, because those have no H02 or H06 pair
        ' to compare.
        strSQL &= ", tb1.H01501 As tb1_H01501"
        strSQL &= ", tb1.H01502 As tb1_H01502"
        strSQL &= ", tb1.H01503 As tb1_H01503"
        strSQL &= ", tb1.H01504 As tb1_H01504"
        strSQL &= ", tb1.H01701 As tb1_H01701"
        strSQL &= ", tb1.H01702 As tb1_H01702"
        strSQL &= ", tb1.H01703 As tb1_H01703"
        strSQL &= ", tb1.H01704 As tb1_H01704"
        strSQL &= ", tb2.H05501 As tb2_H05501"
        strSQL &= ", tb2.H02501 As tb2_H02501"
        strSQL &= ", tb2.H06501 As tb2_H06501"
        strSQL &= ", tb2.H05502 As tb2_H05502"
        strSQL &= ", tb2.H02502 As tb2_H02502"
        strSQL &= ", tb2.H06502 As tb2_H06502"
        strSQL &= ", tb2.H05503 As tb2_H05503"
        strSQL &= ", tb2.H02503 As tb2_H02503"
        strSQL &= ", tb2.H06503 As tb2_H06503"
        strSQL &= ", tb2.H05504 As tb2_H05504"
        strSQL &= ", tb2.H02504 As tb2_H02504"
        strSQL &= ", tb2.H06504 As tb2_H06504"
        strSQL &= ", tb2.H05701 As tb2_H05701"
        strSQL &= ", tb2.H05702 As tb2_H05702"
        strSQL &= ", tb2.H05703 As tb2_H05703"
        strSQL &= ", tb2.H05704 As tb2_H05704"
        strSQL &= " FROM 様式21HF1 As tb1 "
        strSQL &= " INNER JOIN 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The filter is identical to the one in 基021F1CHK6, so for the same globals and g選択 both
        ' functions visit the same set of joined records.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        '
        基021F1CHK7 = False
        Try
            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows = True Then
                Do Until myReader.Read = False
                    ' Row handling matches 基021F1CHK6. This function appends its own rows after
                    ' any rows already counted in OUTCNT, rather than merging into them.
                    Dim w年度 As Date = myReader("tb1_年度")    '年度 

                    'ｴﾗｰ件数
                    OUTCNT = OUTCNT + 1

                    '抽出データをDATAGRIDに表示
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = myReader("tb1_年度")     '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = myReader("tb1_都道府県番号")     '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = myReader("tb1_保険者番号")     '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 1   '様式番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"
                    ' The 5xx checks use base columns 14, 15, 18, 19, 22, 23, 26 and 27, with
                    ' values at +84 and +168 and the mark at +252, for example 14 gives 98, 182
                    ' and 266.
                    CHERRW(14, OUTCNT) = "K1F1310"
                    CHERRW(98, OUTCNT) = Val(myReader("tb1_H01501")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(myReader("tb2_H05501")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(myReader("tb1_H01501") >= myReader("tb2_H05501"), "○", "×")
                    CHERRW(15, OUTCNT) = "K1F1311"
                    CHERRW(99, OUTCNT) = Val(myReader("tb2_H02501")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(myReader("tb2_H06501")).ToString("#,0")
                    CHERRW(267, OUTCNT) = If(myReader("tb2_H02501") >= myReader("tb2_H06501"), "○", "×")
                    CHERRW(18, OUTCNT) = "K1F1314"
                    CHERRW(102, OUTCNT) = Val(myReader("tb1_H01502")).ToString("#,0")
                    CHERRW(186, OUTCNT) = Val(myReader("tb2_H05502")).ToString("#,0")
                    CHERRW(270, OUTCNT) = If(myReader("tb1_H01502") >= myReader("tb2_H05502"), "○", "×")
                    CHERRW(19, OUTCNT) = "K1F1315"
                    CHERRW(103, OUTCNT) = Val(myReader("tb2_H02502")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(myReader("tb2_H06502")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(myReader("tb2_H02502") >= myReader("tb2_H06502"), "○", "×")
                    CHERRW(22, OUTCNT) = "K1F1318"
                    CHERRW(106, OUTCNT) = Val(myReader("tb1_H01503")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(myReader("tb2_H05503")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(myReader("tb1_H01503") >= myReader("tb2_H05503"), "○", "×")
                    CHERRW(23, OUTCNT) = "K1F1319"
                    CHERRW(107, OUTCNT) = Val(myReader("tb2_H02503")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(myReader("tb2_H06503")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(myReader("tb2_H02503") >= myReader("tb2_H06503"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1322"
                    CHERRW(110, OUTCNT) = Val(myReader("tb1_H01504")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(myReader("tb2_H05504")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(myReader("tb1_H01504") >= myReader("tb2_H05504"), "○", "×")
                    CHERRW(27, OUTCNT) = "K1F1323"
                    CHERRW(111, OUTCNT) = Val(myReader("tb2_H02504")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(myReader("tb2_H06504")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(myReader("tb2_H02504") >= myReader("tb2_H06504"), "○", "×")

                    ' The 7xx checks use only the even base columns 42, 44, 46 and 48, one
                    ' comparison each, so columns 43, 45, 47 and 49 stay empty on these rows.
                    CHERRW(42, OUTCNT) = "K1F1338"
                    CHERRW(126, OUTCNT) = Val(myReader("tb1_H01701")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(myReader("tb2_H05701")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(myReader("tb1_H01701") >= myReader("tb2_H05701"), "○", "×")
                    ' Columns 44 and 48 are also used by 基021F1CHK6, but each function writes its
                    ' own row index, so their values do not overwrite each other.
                    CHERRW(44, OUTCNT) = "K1F1340"
                    CHERRW(128, OUTCNT) = Val(myReader("tb1_H01702")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(myReader("tb2_H05702")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(myReader("tb1_H01702") >= myReader("tb2_H05702"), "○", "×")
                    CHERRW(46, OUTCNT) = "K1F1342"
                    CHERRW(130, OUTCNT) = Val(myReader("tb1_H01703")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(myReader("tb2_H05703")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(myReader("tb1_H01703") >= myReader("tb2_H05703"), "○", "×")
                    CHERRW(48, OUTCNT) = "K1F1344"
                    CHERRW(132, OUTCNT) = Val(myReader("tb1_H01704")).ToString("#,0")
                    CHERRW(216, OUTCNT) = Val(myReader("tb2_H05704")).ToString("#,0")
                    CHERRW(300, OUTCNT) = If(myReader("tb1_H01704") >= myReader("tb2_H05704"), "○", "×")

                Loop
            End If

            ' As in 基021F1CHK6, the reader is cleared after disposal so the Finally block skips a
            ' second disposal.
            myReader.Dispose()
            myReader = Nothing
            '................................................................

        Catch ex As Exception
            ' The message is prefixed with this function's name and the original exception is kept
            ' as the inner exception.
            Throw New Exception("基021F1CHK7 " & ex.Message, ex)
        Finally
            If Not myReader Is Nothing Then
                myReader.Dispose()
            End If
        End Try
        '-------------------------------
        基021F1CHK7 = True
    End Function
End Class
