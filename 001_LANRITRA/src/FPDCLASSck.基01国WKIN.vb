Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Reads a Shift-JIS CSV file and appends one column per record to the shared 様式1HWK array,
    ''' keeping the columns already there. It returns False when the file is missing or holds no
    ''' record, and True otherwise; 基01国入 later reads these columns.
    ''' </summary>
    Public Function 基01国WKIN(ByVal gFILE As String) As Boolean
        基01国WKIN = False
        Dim objParser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            'CSV存在ﾁｪｯｸ
            If File.Exists(gFILE) = False Then Exit Function

            '-----------------------------------------------------------------------------------
            Dim pidx, pIDX_NUM As Integer
            Dim P01(), wp01 As String
            Dim sr As StreamReader
            Dim sEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)  'Shift-JIS
            'ファイルオープン
            objParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sEncode)

            ' デリミタは｢,｣
            objParser.TextFieldType = FileIO.FieldType.Delimited
            ' TextFieldParser splits on commas and by default removes the quotes that enclose a
            ' quoted field; the Replace calls below also drop any double quotes left inside a
            ' value.
            objParser.SetDelimiters(",")

            ' pidx counts the records read from this file, starting at -1 so that the first record
            ' gets 0.
            pidx = -1
            ' A new array gets one column. Otherwise one column is appended and pIDX_NUM points at
            ' it, e.g. 3 existing columns grow to 4 and the first record goes to column 3.
            If 様式1HWK Is Nothing Then
                ReDim 様式1HWK(300, 0)
                pIDX_NUM = 0
            Else
                ReDim Preserve 様式1HWK(300, 様式1HWK.GetLength(1))
                pIDX_NUM = 様式1HWK.GetLength(1) - 1
            End If
            While Not objParser.EndOfData
                Dim s_ As String() = objParser.ReadFields()
                Dim P1WK As String = Nothing
                ' P01 is padded so that fields missing from a short record read as "". Fields past
                ' index 499 are dropped.
                ReDim P01(500)
                Dim pI As Integer
                For pI = 0 To 500 - 1
                    If pI <= s_.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from every field. The
                        ' values later go into quoted SQL text in 基01国入, where an apostrophe would
                        ' end the literal.
                        P01(pI) = s_(pI).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        P01(pI) = ""
                    End If
                Next

                pidx += 1
                ' The first record uses the column reserved before the loop, and each later record
                ' appends a new one. A record therefore lands in column pIDX_NUM + pidx.
                If pidx > 0 Then
                    ReDim Preserve 様式1HWK(300, 様式1HWK.GetLength(1))
                End If

                ' Every row of the column starts as "". Rows not mapped below, such as 0 and 4,
                ' hold empty strings rather than Nothing.
                For idx As Integer = 0 To 様式1HWK.GetLength(0) - 1
                    様式1HWK(idx, pidx + pIDX_NUM) = ""
                Next

                様式1HWK(1, pidx + pIDX_NUM) = P01(1).TrimEnd().Replace("""", "") '都道府県番号
                様式1HWK(2, pidx + pIDX_NUM) = P01(2).TrimEnd().Replace("""", "") '保険者番号
                様式1HWK(3, pidx + pIDX_NUM) = P01(3).TrimEnd().Replace("""", "") '受給者番号
                '
                様式1HWK(5, pidx + pIDX_NUM) = P01(4).TrimEnd().Replace("""", "") '受給者_ｶﾅ氏名
                様式1HWK(6, pidx + pIDX_NUM) = P01(5).TrimEnd().Replace("""", "") '受給者_漢字氏名
                '
                様式1HWK(7, pidx + pIDX_NUM) = P01(6).TrimEnd().Replace("""", "") '受給者_生年月日(年)
                様式1HWK(8, pidx + pIDX_NUM) = P01(7).TrimEnd().Replace("""", "") '受給者_生年月日(月)
                様式1HWK(9, pidx + pIDX_NUM) = P01(8).TrimEnd().Replace("""", "") '受給者_生年月日(日)
                '
                様式1HWK(10, pidx + pIDX_NUM) = P01(9).TrimEnd().Replace("""", "") '受給者_市区町村コード
                '
                様式1HWK(11, pidx + pIDX_NUM) = P01(10).TrimEnd().Replace("""", "") '被保険者番号
                '
                様式1HWK(12, pidx + pIDX_NUM) = P01(11).TrimEnd().Replace("""", "") '種類
                様式1HWK(13, pidx + pIDX_NUM) = P01(12).TrimEnd().Replace("""", "") '種別
                '
                様式1HWK(14, pidx + pIDX_NUM) = P01(13).TrimEnd().Replace("""", "") '負担割合
                '
                様式1HWK(15, pidx + pIDX_NUM) = P01(14).TrimEnd().Replace("""", "") '給付率
                '
            End While

            ' When no record was read, the column reserved before the loop is removed again, so
            ' the array keeps its earlier number of columns.
            If pidx < 0 Then ReDim Preserve 様式1HWK(300, pIDX_NUM - 1)
            objParser.Close()
            ' True only when at least one record was stored.
            If pidx >= 0 Then
                基01国WKIN = True
            End If
        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基01国WKIN " & ex.Message, ex)
        Finally
            ' The parser is closed here as well, so the file is released even when reading throws.
            If objParser IsNot Nothing Then objParser.Close()
        End Try
    End Function
    ''' <summary>
    ''' For each loaded column whose insurer is selected in the CONTL work data, updates the
    ''' matching 様式1H rows for year pﾈﾝﾄﾞ from the values in 様式1HWK.
    ''' </summary>
    Public Function 基01国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基01国入 = False
        Try
            ' When nothing was loaded, the method returns False without touching the database.
            If 様式1HWK Is Nothing Then Exit Function
            '
            Dim SQLtxt As String = ""

            '
            Dim pI As Integer
            Dim pTEXT As String = Nothing
            Dim pSTR() As String = Nothing
            Dim kwk As String = Nothing
            ' Processing stops at the first column whose prefecture number (row 1) is empty, so a
            ' blank record also skips every column after it.
            For pI = 0 To 様式1HWK.GetLength(1) - 1
                If 様式1HWK(0, pI) Is Nothing Then Exit For
                If 様式1HWK(1, pI) = "" Then Exit For
                kwk = 様式1HWK(0, pI)
                ' Prefecture and insurer numbers are normalized to plain integers, because they go
                ' into SQL without quotes.
                Dim pTCD As String = 整数項目文字列(様式1HWK(1, pI))
                Dim pHCD As String = 整数項目文字列(様式1HWK(2, pI))
                ' Only insurers whose SEL in the CONTL work data equals 1 are written. For this
                ' lookup the year is parsed with Date.Parse and reformatted as yyyyMMdd. For
                ' example, TCD 7 and HCD 123 give NENDO='<yyyyMMdd>' AND TCD=7 AND HCD=123.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" &
                             " AND TCD=" & pTCD &
                             " AND HCD=" & pHCD, 0) = 1 Then

                    pTEXT = ""
                    If 1 = 1 Then
                        pTEXT = ""
                    End If
                    '確認依頼書状況ﾃｰﾌﾞﾙ更新
                    SQLtxt = ""
                    SQLtxt = SQLtxt & "UPDATE 様式1H"
                    SQLtxt = SQLtxt & "   SET "
                    ' pTEXT is empty before the first assignment and a comma after it, so the SET
                    ' list has no leading comma.
                    SQLtxt = SQLtxt & pTEXT & "H011 = '" & 様式1HWK(3, pI) & "'"
                    pTEXT = ","
                    SQLtxt = SQLtxt & pTEXT & "H012A = '" & 様式1HWK(5, pI) & "'"
                    pTEXT = ","
                    ' CDbl raises an exception when row 6 is not numeric, e.g. empty. The Catch
                    ' then ends the whole run, and any updates already executed stay in the table.
                    If Val((CDbl(様式1HWK(6, pI)) = 0) = False) <> 0 Then
                        ' H013 is built as an offset plus row 6, padded to four digits, followed
                        ' by rows 7 and 8, each padded to two digits through Val (e.g. "4" becomes
                        ' "04"). A row 6 value of 20 or more takes its offset from 和暦西暦変換変数, and a
                        ' smaller one from 和暦西暦変数年; both are read through Refer2.
                        If Val(様式1HWK(6, pI)) >= 20 Then
                            SQLtxt = SQLtxt & pTEXT & "H013 = '" & (Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + CDbl(様式1HWK(6, pI))).ToString("0000") & Val(様式1HWK(7, pI)).ToString("00") & Val(様式1HWK(8, pI)).ToString("00") & "'"
                        Else
                            SQLtxt = SQLtxt & pTEXT & "H013 = '" & (Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + CDbl(様式1HWK(6, pI))).ToString("0000") & Val(様式1HWK(7, pI)).ToString("00") & Val(様式1HWK(8, pI)).ToString("00") & "'"
                        End If
                        pTEXT = ","
                    Else
                        ' The else branch stores SQL NULL in H013 instead of a date.
                        SQLtxt = SQLtxt & pTEXT & "H013 = null"
                        pTEXT = ","
                    End If
                    '
                    SQLtxt = SQLtxt & pTEXT & "H017 = '" & 様式1HWK(9, pI) & "'"
                    pTEXT = ","
                    SQLtxt = SQLtxt & pTEXT & "H018 = '" & 様式1HWK(10, pI) & "'"
                    pTEXT = ","
                    SQLtxt = SQLtxt & pTEXT & "H019 = '" & 様式1HWK(11, pI) & "'"
                    pTEXT = ","
                    SQLtxt = SQLtxt & pTEXT & "H020 = '" & 様式1HWK(12, pI) & "'"
                    pTEXT = ","
                    SQLtxt = SQLtxt & pTEXT & "H021 = '" & 様式1HWK(13, pI) & "'"
                    ' Rows 14 and 15 go into H031 and H032 without quotes through Val, so an empty
                    ' or non-numeric cell becomes 0.
                    pTEXT = ","
                    '
                    SQLtxt = SQLtxt & pTEXT & "H031 = " & Val(様式1HWK(14, pI))
                    pTEXT = ","
                    SQLtxt = SQLtxt & pTEXT & "H032 = " & Val(様式1HWK(15, pI))
                    pTEXT = ","
                    SQLtxt = SQLtxt & " WHERE "
                    ' The 年度 filter uses pﾈﾝﾄﾞ as passed, not the yyyyMMdd form used in the CONTL
                    ' lookup. Every 様式1H row with that year, prefecture and insurer is updated.
                    SQLtxt = SQLtxt & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    SQLtxt = SQLtxt & " AND 都道府県番号 = " & pTCD
                    SQLtxt = SQLtxt & " AND 保険者番号 = " & pHCD
                    ' The count of changed rows is not checked. A missing 様式1H row is therefore
                    ' not reported, and the method still returns True after the loop.
                    Dim pCNT As Integer = DBC.ExecuteSql5(SQLtxt)
                End If
            Next
            基01国入 = True
        Catch ex As Exception
            Throw New Exception("基01国入 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Parses an integer string in the invariant culture, allowing surrounding blanks and an
    ''' optional sign, and prints it back without padding, e.g. " 012" gives "12". Input such as ""
    ''' or "1.5" raises FormatException.
    ''' </summary>
    Private Shared Function 整数項目文字列(ByVal pVAL As String) As String
        Return Long.Parse(pVAL.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Uses the same append scheme as 基01国WKIN, filling the shared 様式21HF12WK array from a wider
    ''' record layout. Row 3 is left empty for 基021F12国WK_DIV to fill.
    ''' </summary>
    Public Function 基021F12国WKIN(ByVal gFILE As String) As Boolean
        基021F12国WKIN = False
        Dim objParser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            'CSV存在ﾁｪｯｸ
            If File.Exists(gFILE) = False Then Exit Function

            '-----------------------------------------------------------------------------------
            Dim pidx, pIDX_NUM As Integer
            Dim P01(), wp01 As String
            Dim sr As StreamReader
            Dim sEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)  'Shift-JIS
            'ファイルオープン
            objParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sEncode)

            ' デリミタは｢,｣
            objParser.TextFieldType = FileIO.FieldType.Delimited
            objParser.SetDelimiters(",")

            pidx = -1
            If 様式21HF12WK Is Nothing Then
                ReDim 様式21HF12WK(300, 0)
                pIDX_NUM = 0
            Else
                ReDim Preserve 様式21HF12WK(300, 様式21HF12WK.GetLength(1))
                pIDX_NUM = 様式21HF12WK.GetLength(1) - 1
            End If
            ' Fields 15 to 18, 23 to 30 and 32 to 35 go to rows starting at 4. The same pattern
            ' repeats three times, 37 fields later each time, with every target row index one
            ' higher: field 52 goes to row 5, field 89 to row 6 and field 126 to row 7. Fields 162
            ' to 165 and 170 to 181 go to the row 82 higher, e.g. field 170 goes to row 252.
            While Not objParser.EndOfData
                Dim s_ As String() = objParser.ReadFields()
                Dim P1WK As String = Nothing
                ReDim P01(500)
                Dim pI As Integer
                For pI = 0 To 500 - 1
                    If pI <= s_.Length - 1 Then
                        P01(pI) = s_(pI).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        P01(pI) = ""
                    End If
                Next

                pidx += 1
                If pidx > 0 Then
                    ReDim Preserve 様式21HF12WK(300, 様式21HF12WK.GetLength(1))
                End If

                ' Clearing every row to "" is what lets 基021F12国WK_DIV recognise new columns by
                ' their empty row 3.
                For idx As Integer = 0 To 様式21HF12WK.GetLength(0) - 1
                    様式21HF12WK(idx, pidx + pIDX_NUM) = ""
                Next

                様式21HF12WK(1, pidx + pIDX_NUM) = P01(1).TrimEnd().Replace("""", "") '都道府県番号
                様式21HF12WK(2, pidx + pIDX_NUM) = P01(2).TrimEnd().Replace("""", "") '保険者番号
                様式21HF12WK(4, pidx + pIDX_NUM) = P01(15).TrimEnd().Replace("""", "")
                様式21HF12WK(13, pidx + pIDX_NUM) = P01(16).TrimEnd().Replace("""", "")
                様式21HF12WK(22, pidx + pIDX_NUM) = P01(17).TrimEnd().Replace("""", "")
                様式21HF12WK(31, pidx + pIDX_NUM) = P01(18).TrimEnd().Replace("""", "")
                様式21HF12WK(76, pidx + pIDX_NUM) = P01(23).TrimEnd().Replace("""", "")
                様式21HF12WK(83, pidx + pIDX_NUM) = P01(24).TrimEnd().Replace("""", "")
                様式21HF12WK(90, pidx + pIDX_NUM) = P01(25).TrimEnd().Replace("""", "")
                様式21HF12WK(97, pidx + pIDX_NUM) = P01(26).TrimEnd().Replace("""", "")
                '
                様式21HF12WK(104, pidx + pIDX_NUM) = P01(27).TrimEnd().Replace("""", "")
                様式21HF12WK(111, pidx + pIDX_NUM) = P01(28).TrimEnd().Replace("""", "")
                様式21HF12WK(118, pidx + pIDX_NUM) = P01(29).TrimEnd().Replace("""", "")

                様式21HF12WK(125, pidx + pIDX_NUM) = P01(30).TrimEnd().Replace("""", "")
                様式21HF12WK(132, pidx + pIDX_NUM) = P01(32).TrimEnd().Replace("""", "")
                様式21HF12WK(139, pidx + pIDX_NUM) = P01(33).TrimEnd().Replace("""", "")
                様式21HF12WK(146, pidx + pIDX_NUM) = P01(34).TrimEnd().Replace("""", "")
                様式21HF12WK(153, pidx + pIDX_NUM) = P01(35).TrimEnd().Replace("""", "")

                様式21HF12WK(5, pidx + pIDX_NUM) = P01(52).TrimEnd().Replace("""", "")
                様式21HF12WK(14, pidx + pIDX_NUM) = P01(53).TrimEnd().Replace("""", "")
                様式21HF12WK(23, pidx + pIDX_NUM) = P01(54).TrimEnd().Replace("""", "")
                様式21HF12WK(32, pidx + pIDX_NUM) = P01(55).TrimEnd().Replace("""", "")
                様式21HF12WK(77, pidx + pIDX_NUM) = P01(60).TrimEnd().Replace("""", "")
                様式21HF12WK(84, pidx + pIDX_NUM) = P01(61).TrimEnd().Replace("""", "")
                様式21HF12WK(91, pidx + pIDX_NUM) = P01(62).TrimEnd().Replace("""", "")
                様式21HF12WK(98, pidx + pIDX_NUM) = P01(63).TrimEnd().Replace("""", "")
                様式21HF12WK(105, pidx + pIDX_NUM) = P01(64).TrimEnd().Replace("""", "")
                様式21HF12WK(112, pidx + pIDX_NUM) = P01(65).TrimEnd().Replace("""", "")
                様式21HF12WK(119, pidx + pIDX_NUM) = P01(66).TrimEnd().Replace("""", "")
                様式21HF12WK(126, pidx + pIDX_NUM) = P01(67).TrimEnd().Replace("""", "")
                様式21HF12WK(133, pidx + pIDX_NUM) = P01(69).TrimEnd().Replace("""", "")
                様式21HF12WK(140, pidx + pIDX_NUM) = P01(70).TrimEnd().Replace("""", "")
                様式21HF12WK(147, pidx + pIDX_NUM) = P01(71).TrimEnd().Replace("""", "")
                様式21HF12WK(154, pidx + pIDX_NUM) = P01(72).TrimEnd().Replace("""", "")
                様式21HF12WK(6, pidx + pIDX_NUM) = P01(89).TrimEnd().Replace("""", "")
                様式21HF12WK(15, pidx + pIDX_NUM) = P01(90).TrimEnd().Replace("""", "")
                様式21HF12WK(24, pidx + pIDX_NUM) = P01(91).TrimEnd().Replace("""", "")
                様式21HF12WK(33, pidx + pIDX_NUM) = P01(92).TrimEnd().Replace("""", "")
                様式21HF12WK(78, pidx + pIDX_NUM) = P01(97).TrimEnd().Replace("""", "")
                様式21HF12WK(85, pidx + pIDX_NUM) = P01(98).TrimEnd().Replace("""", "")
                様式21HF12WK(92, pidx + pIDX_NUM) = P01(99).TrimEnd().Replace("""", "")
                様式21HF12WK(99, pidx + pIDX_NUM) = P01(100).TrimEnd().Replace("""", "")
                様式21HF12WK(106, pidx + pIDX_NUM) = P01(101).TrimEnd().Replace("""", "")
                様式21HF12WK(113, pidx + pIDX_NUM) = P01(102).TrimEnd().Replace("""", "")
                様式21HF12WK(120, pidx + pIDX_NUM) = P01(103).TrimEnd().Replace("""", "")
                様式21HF12WK(127, pidx + pIDX_NUM) = P01(104).TrimEnd().Replace("""", "")
                様式21HF12WK(134, pidx + pIDX_NUM) = P01(106).TrimEnd().Replace("""", "")
                様式21HF12WK(141, pidx + pIDX_NUM) = P01(107).TrimEnd().Replace("""", "")
                様式21HF12WK(148, pidx + pIDX_NUM) = P01(108).TrimEnd().Replace("""", "")
                様式21HF12WK(155, pidx + pIDX_NUM) = P01(109).TrimEnd().Replace("""", "")

                様式21HF12WK(7, pidx + pIDX_NUM) = P01(126).TrimEnd().Replace("""", "")
                様式21HF12WK(16, pidx + pIDX_NUM) = P01(127).TrimEnd().Replace("""", "")
                様式21HF12WK(25, pidx + pIDX_NUM) = P01(128).TrimEnd().Replace("""", "")
                様式21HF12WK(34, pidx + pIDX_NUM) = P01(129).TrimEnd().Replace("""", "")
                様式21HF12WK(79, pidx + pIDX_NUM) = P01(134).TrimEnd().Replace("""", "")
                様式21HF12WK(86, pidx + pIDX_NUM) = P01(135).TrimEnd().Replace("""", "")
                様式21HF12WK(93, pidx + pIDX_NUM) = P01(136).TrimEnd().Replace("""", "")
                様式21HF12WK(100, pidx + pIDX_NUM) = P01(137).TrimEnd().Replace("""", "")
                様式21HF12WK(107, pidx + pIDX_NUM) = P01(138).TrimEnd().Replace("""", "")
                様式21HF12WK(114, pidx + pIDX_NUM) = P01(139).TrimEnd().Replace("""", "")
                様式21HF12WK(121, pidx + pIDX_NUM) = P01(140).TrimEnd().Replace("""", "")
                様式21HF12WK(128, pidx + pIDX_NUM) = P01(141).TrimEnd().Replace("""", "")
                様式21HF12WK(135, pidx + pIDX_NUM) = P01(143).TrimEnd().Replace("""", "")
                様式21HF12WK(142, pidx + pIDX_NUM) = P01(144).TrimEnd().Replace("""", "")
                様式21HF12WK(149, pidx + pIDX_NUM) = P01(145).TrimEnd().Replace("""", "")
                様式21HF12WK(156, pidx + pIDX_NUM) = P01(146).TrimEnd().Replace("""", "")
                様式21HF12WK(244, pidx + pIDX_NUM) = P01(162).TrimEnd().Replace("""", "")
                様式21HF12WK(245, pidx + pIDX_NUM) = P01(163).TrimEnd().Replace("""", "")
                様式21HF12WK(246, pidx + pIDX_NUM) = P01(164).TrimEnd().Replace("""", "")
                様式21HF12WK(247, pidx + pIDX_NUM) = P01(165).TrimEnd().Replace("""", "")
                様式21HF12WK(252, pidx + pIDX_NUM) = P01(170).TrimEnd().Replace("""", "")
                様式21HF12WK(253, pidx + pIDX_NUM) = P01(171).TrimEnd().Replace("""", "")
                様式21HF12WK(254, pidx + pIDX_NUM) = P01(172).TrimEnd().Replace("""", "")
                様式21HF12WK(255, pidx + pIDX_NUM) = P01(173).TrimEnd().Replace("""", "")
                様式21HF12WK(256, pidx + pIDX_NUM) = P01(174).TrimEnd().Replace("""", "")
                様式21HF12WK(257, pidx + pIDX_NUM) = P01(175).TrimEnd().Replace("""", "")
                様式21HF12WK(258, pidx + pIDX_NUM) = P01(176).TrimEnd().Replace("""", "")
                様式21HF12WK(259, pidx + pIDX_NUM) = P01(177).TrimEnd().Replace("""", "")
                様式21HF12WK(260, pidx + pIDX_NUM) = P01(178).TrimEnd().Replace("""", "")
                様式21HF12WK(261, pidx + pIDX_NUM) = P01(179).TrimEnd().Replace("""", "")
                様式21HF12WK(262, pidx + pIDX_NUM) = P01(180).TrimEnd().Replace("""", "")
                様式21HF12WK(263, pidx + pIDX_NUM) = P01(181).TrimEnd().Replace("""", "")
            End While

            ' When no record was read, the reserved column is removed again.
            If pidx < 0 Then ReDim Preserve 様式21HF12WK(300, pIDX_NUM - 1)
            objParser.Close()
            If pidx >= 0 Then
                基021F12国WKIN = True
            End If
        Catch ex As Exception
            Throw New Exception("基021F12国WKIN " & ex.Message, ex)
        Finally
            If objParser IsNot Nothing Then objParser.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes gDIV into row 3 of each column where that row is still empty. Called after each
    ''' 基021F12国WKIN, it tags only the columns that file added, because earlier columns already
    ''' carry their value.
    ''' </summary>
    Public Function 基021F12国WK_DIV(ByVal gDIV As String) As Boolean
        基021F12国WK_DIV = False
        Try
            ' If 様式21HF12WK has not been created yet, GetLength throws, and the Catch rethrows the
            ' error with the method name.
            For pI As Integer = 0 To 様式21HF12WK.GetLength(1) - 1
                If 様式21HF12WK(3, pI) = "" Then
                    様式21HF12WK(3, pI) = gDIV
                End If
            Next
            基021F12国WK_DIV = True
        Catch ex As Exception
            Throw New Exception("基021F12国WK_DIV " & ex.Message, ex)
        Finally

        End Try
    End Function

End Class
