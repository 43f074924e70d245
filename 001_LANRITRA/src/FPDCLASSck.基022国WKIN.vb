' Loads a comma-delimited Shift-JIS (code page 932) work file into the shared two-dimensional
' string array 様式22HWK, one array column per record, and reports whether any record was read. Each
' call appends after whatever columns the array already holds, so repeated calls add up records
' from several files. Each line is padded into a fixed field buffer and cleaned of separator and
' quote characters. Fields 1 through 94 are then scattered to fixed row numbers that do not follow
' field order. Any failure is rethrown with the function name prefixed.
Option Strict Off
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Text
Imports System.Math
Imports CLASTL.TL
Imports CLASFPDB

Partial Public Class FPDCLASSck


#Region "基022国WKIN"
    '************************************************************************************************
    '* 名称        : 基022国WKIN
    '* 使用法      : call 基022国WKIN(gFILE)
    '*             : gFILE          I   ファイル名
    '* 機能説明    : 基022国WKIN.WRKの入力処理
    '* 備考        : 様式22HWK は 対象施設のターム回数分の配列を有する
    '* 履歴        : 2017.11.22 CREATED
    '************************************************************************************************
    Public Function 基022国WKIN(ByVal gFILE As String) As Boolean
        基022国WKIN = False
        ' Declared outside the Try so the Finally block can close the parser on every path that
        ' leaves the function.
        Dim objCSV As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            ' A missing file returns False before the shared array is touched; the Finally still
            ' runs but finds no parser to close.
            If File.Exists(gFILE) = False Then Exit Function
            ' Record counter starting at -1, so the first record makes it 0; after the loop rtn +
            ' 1 equals the number of records read.
            Dim rtn As Integer = -1
            ' Base column offset: the array column written for a record is rtn + i.
            Dim i As Integer = 0
            ' Code page 932 is Shift-JIS, so the file bytes are decoded as Japanese text.
            Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            objCSV = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, SJIS)
            objCSV.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            ' Only commas split fields; other punctuation stays in the field text until it is
            ' cleaned below.
            objCSV.SetDelimiters(",")
            ' Records are stored as columns because ReDim Preserve can only resize the last
            ' dimension of a multi-dimensional array; the first dimension is the fixed set of 301
            ' item rows, 0 to 300.
            If 様式22HWK Is Nothing Then
                ' Fresh array: one empty column, which the first record fills without any resize.
                ReDim 様式22HWK(300, 0)
                ' With a fresh array the first record goes to column 0.
                i = 0
            Else
                ' Existing data: one column is added up front for the first new record. With L
                ' columns present the array grows to L + 1 and i becomes L; for example, L = 3
                ' gives i = 3, and the first record lands in column 3. If the file has no records,
                ' this added column stays in the array unfilled and the function returns False.
                ReDim Preserve 様式22HWK(300, 様式22HWK.GetLength(1))
                i = 様式22HWK.GetLength(1) - 1
            End If

            ' Each pass reads one record and writes it into the next column.
            Do While Not objCSV.EndOfData
                Dim buf As String() = objCSV.ReadFields()  ' 1行読み込み
                Dim CSVLine() As String = Nothing
                ' The buffer has 501 slots (0 to 500), and the loop fills slots 0 to 499. Short
                ' lines are padded with empty strings, and any field past index 499 is dropped.
                ' Only indices 1 to 94 are read below; index 0 never is.
                ReDim CSVLine(500)
                For I1 As Integer = 0 To 499
                    If I1 <= buf.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped from every field
                        ' before it is stored.
                        CSVLine(I1) = buf(I1).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        CSVLine(I1) = ""
                    End If
                Next

                rtn += 1
                ' The first record uses the column already reserved above; every later record
                ' widens the array by one column first. Trace from a fresh array: record 1 gives
                ' rtn 0 and goes to column 0; record 2 gives rtn 1, the array widens to 2 columns,
                ' and it goes to column 1.
                If rtn > 0 Then
                    ReDim Preserve 様式22HWK(300, 様式22HWK.GetLength(1))
                End If
                ' Blanks all 301 rows of the new column, so rows with no mapped field read as
                ' empty strings rather than Nothing. The assignments that follow map CSV fields to
                ' rows out of order; for example, field 9 goes to row 17 and field 14 goes to row
                ' 9. Each value is also right-trimmed and has any remaining double quotes removed.
                For I1 As Integer = 0 To 様式22HWK.GetLength(0) - 1
                    様式22HWK(I1, rtn + i) = ""
                Next
                様式22HWK(1, rtn + i) = CSVLine(1).TrimEnd().Replace("""", "")  '*作成区分(002)
                様式22HWK(2, rtn + i) = CSVLine(2).TrimEnd().Replace("""", "")  '*年度(004)
                様式22HWK(3, rtn + i) = CSVLine(3).TrimEnd().Replace("""", "")  '*施設コード(006)
                様式22HWK(4, rtn + i) = CSVLine(4).TrimEnd().Replace("""", "")  '*更新日当たり年間運転日数(008)
                様式22HWK(5, rtn + i) = CSVLine(5).TrimEnd().Replace("""", "")  '*ＩＢ発生量根拠区分(010)
                様式22HWK(6, rtn + i) = CSVLine(6).TrimEnd().Replace("""", "")  '*最終処分地(012)
                様式22HWK(7, rtn + i) = CSVLine(7).TrimEnd().Replace("""", "")  '*最終処分量根拠区分(014)
                様式22HWK(8, rtn + i) = CSVLine(8).TrimEnd().Replace("""", "")  '*自ら保管量根拠区分(016)
                様式22HWK(17, rtn + i) = CSVLine(9).TrimEnd().Replace("""", "")  '*焼却施設数(026)
                様式22HWK(18, rtn + i) = CSVLine(10).TrimEnd().Replace("""", "")  '*脱水施設数(028)
                様式22HWK(19, rtn + i) = CSVLine(11).TrimEnd().Replace("""", "")  '*工業プラスチック類減容施設数(030)
                様式22HWK(20, rtn + i) = CSVLine(12).TrimEnd().Replace("""", "")  '*天日乾燥施設数(032)
                様式22HWK(22, rtn + i) = CSVLine(13).TrimEnd().Replace("""", "")  '*その他処理施設数(034)
                様式22HWK(9, rtn + i) = CSVLine(14).TrimEnd().Replace("""", "")  '*施設数(018)
                様式22HWK(10, rtn + i) = CSVLine(15).TrimEnd().Replace("""", "")  '*施設数(020)
                様式22HWK(11, rtn + i) = CSVLine(16).TrimEnd().Replace("""", "")  '*施設数(038)
                様式22HWK(12, rtn + i) = CSVLine(17).TrimEnd().Replace("""", "")  '*施設数(040)
                様式22HWK(13, rtn + i) = CSVLine(18).TrimEnd().Replace("""", "")  '*施設数(066)
                様式22HWK(14, rtn + i) = CSVLine(19).TrimEnd().Replace("""", "")  '*施設数(072)
                様式22HWK(15, rtn + i) = CSVLine(20).TrimEnd().Replace("""", "")  '*施設数(086)
                様式22HWK(16, rtn + i) = CSVLine(21).TrimEnd().Replace("""", "")  '*施設数(092)
                様式22HWK(23, rtn + i) = CSVLine(22).TrimEnd().Replace("""", "")  '*1日最大受入能力(036)
                様式22HWK(24, rtn + i) = CSVLine(23).TrimEnd().Replace("""", "")  '*1時間最大処理能力(068)
                様式22HWK(25, rtn + i) = CSVLine(24).TrimEnd().Replace("""", "")  '*含水率(074)
                様式22HWK(26, rtn + i) = CSVLine(25).TrimEnd().Replace("""", "")  '年間処理見込量(373)
                様式22HWK(35, rtn + i) = CSVLine(26).TrimEnd().Replace("""", "")  '*１日最大受入能力(153)
                様式22HWK(36, rtn + i) = CSVLine(27).TrimEnd().Replace("""", "")  '*1時間最大処理能力(154)
                様式22HWK(37, rtn + i) = CSVLine(28).TrimEnd().Replace("""", "")  '*天日乾燥施設面積(11)
                様式22HWK(38, rtn + i) = CSVLine(29).TrimEnd().Replace("""", "")  '*保有地積(128)
                様式22HWK(57, rtn + i) = CSVLine(30).TrimEnd().Replace("""", "")  '申告番号(260)
                様式22HWK(27, rtn + i) = CSVLine(31).TrimEnd().Replace("""", "")  '*運転方式（脱水施設）(042)
                様式22HWK(28, rtn + i) = CSVLine(32).TrimEnd().Replace("""", "")  '*運転状況（事業開始から終了までを1回目とする）(044)
                様式22HWK(29, rtn + i) = CSVLine(33).TrimEnd().Replace("""", "")  '*運転状況（定常時）(046)
                様式22HWK(30, rtn + i) = CSVLine(34).TrimEnd().Replace("""", "")  '*運転状況（定常時）(048)
                様式22HWK(31, rtn + i) = CSVLine(35).TrimEnd().Replace("""", "")  '*運転状況（定常時）(050)
                様式22HWK(32, rtn + i) = CSVLine(36).TrimEnd().Replace("""", "")  '*運転状況（定常時）(052)
                様式22HWK(33, rtn + i) = CSVLine(37).TrimEnd().Replace("""", "")  '*運転状況（定常時）(054)
                様式22HWK(34, rtn + i) = CSVLine(38).TrimEnd().Replace("""", "")  '*運転状況（定常時）(056)
                様式22HWK(79, rtn + i) = CSVLine(39).TrimEnd().Replace("""", "")  '*汚泥の脱水後における含水率　焼却(096)
                様式22HWK(80, rtn + i) = CSVLine(40).TrimEnd().Replace("""", "")  '*汚泥の脱水後における含水率　溶融(098)
                様式22HWK(81, rtn + i) = CSVLine(41).TrimEnd().Replace("""", "")  '*汚泥の脱水後における含水率　固化(100)
                様式22HWK(82, rtn + i) = CSVLine(42).TrimEnd().Replace("""", "")  '*汚泥の脱水後における含水率　セメント(102)
                様式22HWK(83, rtn + i) = CSVLine(43).TrimEnd().Replace("""", "")  '*汚泥の脱水後における含水率　その他(104)
                様式22HWK(94, rtn + i) = CSVLine(44).TrimEnd().Replace("""", "")  '*工業プラスチック類等を除く廃プラスチック類(142)
                様式22HWK(101, rtn + i) = CSVLine(45).TrimEnd().Replace("""", "")  '*事業所名(158)
                様式22HWK(102, rtn + i) = CSVLine(46).TrimEnd().Replace("""", "")  '*事業所所在地(160)
                様式22HWK(103, rtn + i) = CSVLine(47).TrimEnd().Replace("""", "")  '*産業廃棄物処分事業 <事業所名(246)
                様式22HWK(104, rtn + i) = CSVLine(48).TrimEnd().Replace("""", "")  '*産業廃棄物処分事業 <所在地(248)
                様式22HWK(111, rtn + i) = CSVLine(49).TrimEnd().Replace("""", "")  '*処理工程(174)
                様式22HWK(112, rtn + i) = CSVLine(50).TrimEnd().Replace("""", "")  '*処理工程（1回目）(250)
                様式22HWK(113, rtn + i) = CSVLine(51).TrimEnd().Replace("""", "")  '*処理工程（2回目）(252)
                様式22HWK(114, rtn + i) = CSVLine(52).TrimEnd().Replace("""", "")  '*処理工程（3回目）(254)
                様式22HWK(122, rtn + i) = CSVLine(53).TrimEnd().Replace("""", "")  '*破砕施設の数(178)
                様式22HWK(124, rtn + i) = CSVLine(54).TrimEnd().Replace("""", "")  '*破砕機方式 A 数(182)
                様式22HWK(126, rtn + i) = CSVLine(55).TrimEnd().Replace("""", "")  '*破砕機方式 A 容量(186)
                様式22HWK(115, rtn + i) = CSVLine(56).TrimEnd().Replace("""", "")  '*破砕施設の数(256)
                様式22HWK(123, rtn + i) = CSVLine(57).TrimEnd().Replace("""", "")  '*破砕機方式 B 数(180)
                様式22HWK(125, rtn + i) = CSVLine(58).TrimEnd().Replace("""", "")  '*破砕機方式 B 容量(184)
                様式22HWK(127, rtn + i) = CSVLine(59).TrimEnd().Replace("""", "")  '*破砕機方式 C 数(188)
                様式22HWK(128, rtn + i) = CSVLine(60).TrimEnd().Replace("""", "")  '*破砕機方式 C 容量(190)
                様式22HWK(129, rtn + i) = CSVLine(61).TrimEnd().Replace("""", "")  '*破砕機方式 D 数(192)
                様式22HWK(130, rtn + i) = CSVLine(62).TrimEnd().Replace("""", "")  '*破砕機方式 D 容量(194)
                様式22HWK(131, rtn + i) = CSVLine(63).TrimEnd().Replace("""", "")  '*その他処理種類(196)
                様式22HWK(133, rtn + i) = CSVLine(64).TrimEnd().Replace("""", "")  '*ＩＢ事業所内保管場所（事業所名）A(200)
                様式22HWK(134, rtn + i) = CSVLine(65).TrimEnd().Replace("""", "")  '*ＩＢ事業所内保管場所(202)
                様式22HWK(135, rtn + i) = CSVLine(66).TrimEnd().Replace("""", "")  '*事業所内保管量（1回目）(259)
                様式22HWK(136, rtn + i) = CSVLine(67).TrimEnd().Replace("""", "")  '*事業所内保管量（2回目）(259)
                様式22HWK(138, rtn + i) = CSVLine(68).TrimEnd().Replace("""", "")  '*ＩＢ事業所内保管場所B(204)
                様式22HWK(139, rtn + i) = CSVLine(69).TrimEnd().Replace("""", "")  '*ＩＢ事業所内保管量（1回目）(259)
                様式22HWK(140, rtn + i) = CSVLine(70).TrimEnd().Replace("""", "")  '*事業所内保管量（2回目）(259)
                様式22HWK(141, rtn + i) = CSVLine(71).TrimEnd().Replace("""", "")  '*ＩＢ事業所内保管場所C(204)
                様式22HWK(143, rtn + i) = CSVLine(72).TrimEnd().Replace("""", "")  '*その他保管の種類(206)
                様式22HWK(132, rtn + i) = CSVLine(73).TrimEnd().Replace("""", "")  '*事業所内保管量（3回目）(205)
                様式22HWK(137, rtn + i) = CSVLine(74).TrimEnd().Replace("""", "")  '*※事業所内保管量（3回目）(207)
                様式22HWK(142, rtn + i) = CSVLine(75).TrimEnd().Replace("""", "")  '*※事業所内保管量（3回目）(209)
                様式22HWK(163, rtn + i) = CSVLine(76).TrimEnd().Replace("""", "")  '*発生の根拠(228)
                様式22HWK(164, rtn + i) = CSVLine(77).TrimEnd().Replace("""", "")  '*受け入れ量算出根拠(230)
                様式22HWK(165, rtn + i) = CSVLine(78).TrimEnd().Replace("""", "")  '*脱水施設供給量(231)
                様式22HWK(166, rtn + i) = CSVLine(79).TrimEnd().Replace("""", "")  '*脱水性状換算量(232)
                様式22HWK(168, rtn + i) = CSVLine(80).TrimEnd().Replace("""", "")  '*脱水施設供給量(233)
                様式22HWK(169, rtn + i) = CSVLine(81).TrimEnd().Replace("""", "")  '*脱水性状量(234)
                様式22HWK(170, rtn + i) = CSVLine(82).TrimEnd().Replace("""", "")  '*脱水施設供給量(235)
                様式22HWK(171, rtn + i) = CSVLine(83).TrimEnd().Replace("""", "")  '*脱水施設供給量(236)
                様式22HWK(173, rtn + i) = CSVLine(84).TrimEnd().Replace("""", "")  '*脱水施設供給量(237)
                様式22HWK(174, rtn + i) = CSVLine(85).TrimEnd().Replace("""", "")  '*脱水施設供給量(238)
                様式22HWK(175, rtn + i) = CSVLine(86).TrimEnd().Replace("""", "")  '*脱水施設供給量(239)
                様式22HWK(176, rtn + i) = CSVLine(87).TrimEnd().Replace("""", "")  '*脱水施設供給量(240)
                様式22HWK(178, rtn + i) = CSVLine(88).TrimEnd().Replace("""", "")  '*脱水施設供給量(241)
                様式22HWK(167, rtn + i) = CSVLine(89).TrimEnd().Replace("""", "")  '*脱水性状量(242)
                様式22HWK(172, rtn + i) = CSVLine(90).TrimEnd().Replace("""", "")  '*脱水性状量(243)
                様式22HWK(177, rtn + i) = CSVLine(91).TrimEnd().Replace("""", "")  '*脱水性状量(244)
                様式22HWK(195, rtn + i) = CSVLine(92).TrimEnd().Replace("""", "")  '*削除理由(261)
                様式22HWK(196, rtn + i) = CSVLine(93).TrimEnd().Replace("""", "")  '*削除補記(263)
                様式22HWK(197, rtn + i) = CSVLine(94).TrimEnd().Replace("""", "")  '最新報告(264)

            Loop

            ' Closes the parser on the normal path; the Finally closes it when an exception skips
            ' this line.
            objCSV.Close()
            ' True only when at least one record was read; an empty file gives False.
            If rtn >= 0 Then
                基022国WKIN = True
            End If
        Catch ex As Exception
            ' Rewraps any failure, including a parse error from ReadFields, with the function name
            ' in front of the message and the original exception kept as the inner exception.
            Throw New Exception("基022国WKIN " & ex.Message, ex)
        Finally
            ' Runs on success, on early exit and on exception alike, so the file handle is
            ' released whichever way the function ends.
            If objCSV IsNot Nothing Then objCSV.Close()
        End Try
    End Function
#End Region

End Class
