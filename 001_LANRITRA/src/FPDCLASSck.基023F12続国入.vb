' Moves data between class-level two-dimensional string work arrays and the database, each array
' indexed as (field, row). 基023F1国WKIN appends the records of a Shift_JIS CSV file to 様式23HF01WK,
' copying each kept CSV column into a fixed field slot and leaving field 3 blank. 基023F1国WK_DIV
' then writes a division code into every field 3 that is still blank, so the two are called in
' that order for each file loaded. 基023F12続国入 walks 様式23HF012W row by row and issues an UPDATE
' against 様式23HF012N for each row whose key the control lookup accepts. Each method rethrows any
' failure with its own name in front of the message.
Imports LANRITRA.COMMON
Imports LANRITRA.ModChkCommon

Imports System.Data.SqlClient
Imports Microsoft.Reporting.WebForms
Imports System.Web
Imports System
Imports System.IO

Partial Public Class FPDCLASSck

#Region "⑦自己負担額証（高額療養費支給）適用区分情報（３番目のワークを使用）"

    ''' <summary>
    ''' 基本情報OUT
    ''' </summary>
    ''' <param name="pﾈﾝﾄﾞ"></param>
    ''' <returns></returns>
    Public Function 基023F12続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基023F12続国入 = False

        Try

            ' With no work array loaded there is nothing to write, so the method returns False;
            ' any other failure reaches the Catch and is rethrown.
            If 様式23HF012W Is Nothing Then
                基023F12続国入 = False
                Exit Function
            End If

            Dim sSQL As String = ""

            Dim item As String = ""
            Dim wItem As String = ""

            ' Rows are the second dimension. The loop stops at the first row whose field 0 is
            ' Nothing or whose field 1 is empty, so rows after such a gap are never written even
            ' if they hold data.
            For jj As Integer = 0 To 様式23HF012W.GetLength(1) - 1

                'データの有無の判定
                If 様式23HF012W(0, jj) Is Nothing Then
                    Exit For
                End If
                ' A Nothing string compares equal to "" in VB, so a missing field 1 also ends the
                ' loop.
                If 様式23HF012W(1, jj) = "" Then
                    Exit For
                End If

                'ワークの主キーの設定
                wItem = 様式23HF012W(0, jj)

                Dim blnNEW As Boolean = False
                'データのキー判定
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" _
                                            & " AND TCD=" & Val(様式23HF012W(1, jj)) _
                                            & " AND HCD=" & Val(様式23HF012W(2, jj)), 0) = 1 _
                                                        And (様式23HF012W(3, jj) = 2) Then

                    ' Reached only when ワーク参照2 returns 1 for the CONTL lookup and field 3 equals
                    ' 2, which VB checks by converting the string. The lookup is keyed by the year
                    ' reformatted as eight-digit yyyyMMdd and by the Val of fields 1 and 2. Both
                    ' sides of And are evaluated, so the lookup runs for every row. Date.Parse
                    ' throws on a year string it cannot read as a date, and that ends the whole
                    ' run through the Catch.
                    item = ""

                    item = ""
                    ' The SET list is built by concatenation. item is empty before the first
                    ' column and "," after it, so only the first assignment has no leading comma.
                    sSQL = ""
                    sSQL += "UPDATE 様式23HF012N"
                    sSQL += "   SET "

                    ' Fields 4 to 59 fill eight groups, H053 to H060, of seven columns each, in
                    ' order. The array index is 4 + 7 × group + (column − 1); for example, H05401
                    ' is 4 + 7 + 0 = 11 and H06007 is 4 + 49 + 6 = 59. Val turns each text into a
                    ' number, giving 0 for empty or non-numeric text and reading only the leading
                    ' digits, so "12ab" becomes 12.
                    sSQL += item & "H05301 = " & Val(様式23HF012W(4, jj))
                    item = ","
                    sSQL += item & "H05302 = " & Val(様式23HF012W(5, jj))
                    item = ","
                    sSQL += item & "H05303 = " & Val(様式23HF012W(6, jj))
                    item = ","
                    sSQL += item & "H05304 = " & Val(様式23HF012W(7, jj))
                    item = ","
                    sSQL += item & "H05305 = " & Val(様式23HF012W(8, jj))
                    item = ","
                    sSQL += item & "H05306 = " & Val(様式23HF012W(9, jj))
                    item = ","
                    sSQL += item & "H05307 = " & Val(様式23HF012W(10, jj))
                    item = ","
                    sSQL += item & "H05401 = " & Val(様式23HF012W(11, jj))
                    item = ","
                    sSQL += item & "H05402 = " & Val(様式23HF012W(12, jj))
                    item = ","
                    sSQL += item & "H05403 = " & Val(様式23HF012W(13, jj))
                    item = ","
                    sSQL += item & "H05404 = " & Val(様式23HF012W(14, jj))
                    item = ","
                    sSQL += item & "H05405 = " & Val(様式23HF012W(15, jj))
                    item = ","
                    sSQL += item & "H05406 = " & Val(様式23HF012W(16, jj))
                    item = ","
                    sSQL += item & "H05407 = " & Val(様式23HF012W(17, jj))
                    item = ","
                    sSQL += item & "H05501 = " & Val(様式23HF012W(18, jj))
                    item = ","
                    sSQL += item & "H05502 = " & Val(様式23HF012W(19, jj))
                    item = ","
                    sSQL += item & "H05503 = " & Val(様式23HF012W(20, jj))
                    item = ","
                    sSQL += item & "H05504 = " & Val(様式23HF012W(21, jj))
                    item = ","
                    sSQL += item & "H05505 = " & Val(様式23HF012W(22, jj))
                    item = ","
                    sSQL += item & "H05506 = " & Val(様式23HF012W(23, jj))
                    item = ","
                    sSQL += item & "H05507 = " & Val(様式23HF012W(24, jj))
                    item = ","
                    sSQL += item & "H05601 = " & Val(様式23HF012W(25, jj))
                    item = ","
                    sSQL += item & "H05602 = " & Val(様式23HF012W(26, jj))
                    item = ","
                    sSQL += item & "H05603 = " & Val(様式23HF012W(27, jj))
                    item = ","
                    sSQL += item & "H05604 = " & Val(様式23HF012W(28, jj))
                    item = ","
                    sSQL += item & "H05605 = " & Val(様式23HF012W(29, jj))
                    item = ","
                    sSQL += item & "H05606 = " & Val(様式23HF012W(30, jj))
                    item = ","
                    sSQL += item & "H05607 = " & Val(様式23HF012W(31, jj))
                    item = ","
                    sSQL += item & "H05701 = " & Val(様式23HF012W(32, jj))
                    item = ","
                    sSQL += item & "H05702 = " & Val(様式23HF012W(33, jj))
                    item = ","
                    sSQL += item & "H05703 = " & Val(様式23HF012W(34, jj))
                    item = ","
                    sSQL += item & "H05704 = " & Val(様式23HF012W(35, jj))
                    item = ","
                    sSQL += item & "H05705 = " & Val(様式23HF012W(36, jj))
                    item = ","
                    sSQL += item & "H05706 = " & Val(様式23HF012W(37, jj))
                    item = ","
                    sSQL += item & "H05707 = " & Val(様式23HF012W(38, jj))
                    item = ","
                    sSQL += item & "H05801 = " & Val(様式23HF012W(39, jj))
                    item = ","
                    sSQL += item & "H05802 = " & Val(様式23HF012W(40, jj))
                    item = ","
                    sSQL += item & "H05803 = " & Val(様式23HF012W(41, jj))
                    item = ","
                    sSQL += item & "H05804 = " & Val(様式23HF012W(42, jj))
                    item = ","
                    sSQL += item & "H05805 = " & Val(様式23HF012W(43, jj))
                    item = ","
                    sSQL += item & "H05806 = " & Val(様式23HF012W(44, jj))
                    item = ","
                    sSQL += item & "H05807 = " & Val(様式23HF012W(45, jj))
                    item = ","
                    sSQL += item & "H05901 = " & Val(様式23HF012W(46, jj))
                    item = ","
                    sSQL += item & "H05902 = " & Val(様式23HF012W(47, jj))
                    item = ","
                    sSQL += item & "H05903 = " & Val(様式23HF012W(48, jj))
                    item = ","
                    sSQL += item & "H05904 = " & Val(様式23HF012W(49, jj))
                    item = ","
                    sSQL += item & "H05905 = " & Val(様式23HF012W(50, jj))
                    item = ","
                    sSQL += item & "H05906 = " & Val(様式23HF012W(51, jj))
                    item = ","
                    sSQL += item & "H05907 = " & Val(様式23HF012W(52, jj))
                    item = ","
                    sSQL += item & "H06001 = " & Val(様式23HF012W(53, jj))
                    item = ","
                    sSQL += item & "H06002 = " & Val(様式23HF012W(54, jj))
                    item = ","
                    sSQL += item & "H06003 = " & Val(様式23HF012W(55, jj))
                    item = ","
                    sSQL += item & "H06004 = " & Val(様式23HF012W(56, jj))
                    item = ","
                    sSQL += item & "H06005 = " & Val(様式23HF012W(57, jj))
                    item = ","
                    sSQL += item & "H06006 = " & Val(様式23HF012W(58, jj))
                    item = ","
                    sSQL += item & "H06007 = " & Val(様式23HF012W(59, jj))
                    item = ","
                    sSQL += item & "H053I = " & Val(様式23HF012W(116, jj))
                    item = ","
                    sSQL += item & "H054I = " & Val(様式23HF012W(117, jj))
                    item = ","
                    sSQL += item & "H055I = " & Val(様式23HF012W(118, jj))
                    item = ","
                    sSQL += item & "H056I = " & Val(様式23HF012W(119, jj))
                    item = ","
                    sSQL += item & "H057I = " & Val(様式23HF012W(120, jj))
                    item = ","
                    sSQL += item & "H058I = " & Val(様式23HF012W(121, jj))
                    item = ","
                    sSQL += item & "H059I = " & Val(様式23HF012W(122, jj))
                    item = ","
                    sSQL += item & "H060I = " & Val(様式23HF012W(123, jj))
                    item = ","

                    sSQL += " WHERE "
                    ' The update matches 年度 on the year exactly as passed, with single quotes
                    ' doubled, while the lookup above used the reformatted date. The 都道府県番号 and
                    ' 保険者番号 values are inserted as numbers through Val.
                    sSQL += "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    sSQL += " AND 都道府県番号 = " & Val(様式23HF012W(1, jj))
                    sSQL += " AND 保険者番号 = " & Val(様式23HF012W(2, jj))

                    ' The value returned by ExecuteSql5 is not examined; the loop moves on to the
                    ' next row whatever it reports.
                    Dim ret As Integer = DBC.ExecuteSql5(sSQL)
                End If

            Next jj


            基023F12続国入 = True

        Catch ex As Exception
            ' Any failure is wrapped with the method name in front of the message, and the
            ' original is kept as the inner exception, so callers can see which step failed.
            Throw New Exception("基023F12続国入 " & ex.Message, ex)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' WKIN
    ''' </summary>
    ''' <param name="gFILE"></param>
    ''' <returns></returns>
    Public Function 基023F1国WKIN(ByVal gFILE As String) As Boolean
        基023F1国WKIN = False
        ' Declared outside the Try so that the Finally can still close the parser when reading
        ' throws.
        Dim parser As FileIO.TextFieldParser = Nothing

        Try
            ' A missing file leaves the work array untouched and returns False.
            If File.Exists(gFILE) = False Then Exit Function

            ' cnt is the number of records read minus one, and wsize is the row index where this
            ' file's records begin. The record numbered cnt lands at row cnt + wsize.
            Dim cnt As Integer = -1
            Dim wsize As Integer = 0

            ' Code page 932 is Shift_JIS, the encoding the input file is read in.
            Dim Sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            '2.TextFieldParserオブジェクトを作成
            parser = New FileIO.TextFieldParser(gFILE, Sjis)

            '3.フィールドが文字で区切られているとする
            parser.TextFieldType = FileIO.FieldType.Delimited
            '4.フィールドを区切る文字は、コンマ
            parser.SetDelimiters(",")

            ' With no array yet, a (300, 0) array gives 301 fields and a single row slot, and
            ' records start at row 0.
            If 様式23HF01WK Is Nothing Then
                ReDim 様式23HF01WK(300, 0)
                wsize = 0
            Else
                ' ReDim Preserve with upper bound GetLength(1) grows the row dimension by one.
                ' With three existing rows, the new upper bound is 3, the length becomes 4 and
                ' wsize is 3, so the first new record goes to row 3 and earlier rows keep their
                ' data.
                ReDim Preserve 様式23HF01WK(300, 様式23HF01WK.GetLength(1) + 0)
                wsize = 様式23HF01WK.GetLength(1) - 1
            End If

            Dim cityNen As String = ""
            Dim strSHICHOSON As String = ""

            '5.フィールドを読み込む
            While Not parser.EndOfData
                Dim row As String()

                'データを1行読み込む
                row = parser.ReadFields()

                ' itm has 501 slots so that any CSV column up to 499 can be read without range
                ' checks. Columns past the end of a short line become "", and itm(500) is never
                ' filled.
                Dim itm(500) As String
                Dim idx As Integer

                For idx = 0 To 499
                    If idx <= row.Length - 1 Then
                        ' Commas, single quotes and semicolons are removed from every value before
                        ' it is stored.
                        itm(idx) = row(idx).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        itm(idx) = ""
                    End If
                Next

                cnt += 1

                ' The first record uses the slot added before the loop; each later record grows
                ' the row dimension by one more.
                If cnt > 0 Then
                    ReDim Preserve 様式23HF01WK(300, 様式23HF01WK.GetLength(1) + 0)
                End If

                ' Every field of the new row is reset to "", then selected CSV columns are copied
                ' in, trimmed at the end and with double quotes removed. Blocks of ten per-person
                ' values sit nine fields apart, and each block is shifted by one from the last:
                ' columns 24 to 33 go to fields 5, 14, …, 86, and columns 45 to 54 go to fields 6,
                ' 15, …, 87. Column 0 and the columns between blocks are not kept, and field 3 is
                ' left empty for 基023F1国WK_DIV.
                For i As Integer = 0 To 様式23HF01WK.GetLength(0) - 1
                    様式23HF01WK(i, cnt + wsize) = ""
                Next

                様式23HF01WK(1, cnt + wsize) = itm(1).TrimEnd.Replace("""", "")
                様式23HF01WK(2, cnt + wsize) = itm(2).TrimEnd.Replace("""", "")
                様式23HF01WK(4, cnt + wsize) = itm(3).TrimEnd.Replace("""", "")
                様式23HF01WK(13, cnt + wsize) = itm(4).TrimEnd.Replace("""", "")

                様式23HF01WK(22, cnt + wsize) = itm(5).TrimEnd.Replace("""", "")
                様式23HF01WK(31, cnt + wsize) = itm(6).TrimEnd.Replace("""", "")
                様式23HF01WK(40, cnt + wsize) = itm(7).TrimEnd.Replace("""", "")
                様式23HF01WK(49, cnt + wsize) = itm(8).TrimEnd.Replace("""", "")
                様式23HF01WK(58, cnt + wsize) = itm(9).TrimEnd.Replace("""", "")
                様式23HF01WK(67, cnt + wsize) = itm(10).TrimEnd.Replace("""", "")
                様式23HF01WK(76, cnt + wsize) = itm(11).TrimEnd.Replace("""", "")
                様式23HF01WK(85, cnt + wsize) = itm(12).TrimEnd.Replace("""", "")
                様式23HF01WK(94, cnt + wsize) = itm(13).TrimEnd.Replace("""", "")
                様式23HF01WK(112, cnt + wsize) = itm(14).TrimEnd.Replace("""", "")

                '担当者事務連絡先（保険者）-------3
                様式23HF01WK(211, cnt + wsize) = itm(23).TrimEnd.Replace("""", "")

                '被保険者―――――――――――10
                様式23HF01WK(5, cnt + wsize) = itm(24).TrimEnd.Replace("""", "")
                '被扶養者(2)
                様式23HF01WK(14, cnt + wsize) = itm(25).TrimEnd.Replace("""", "")
                '被扶養者(4)
                様式23HF01WK(23, cnt + wsize) = itm(26).TrimEnd.Replace("""", "")
                '被扶養者(6)
                様式23HF01WK(32, cnt + wsize) = itm(27).TrimEnd.Replace("""", "")
                '被扶養者(8)
                様式23HF01WK(41, cnt + wsize) = itm(28).TrimEnd.Replace("""", "")
                '被扶養者(1)
                様式23HF01WK(50, cnt + wsize) = itm(29).TrimEnd.Replace("""", "")
                '被扶養者(3)
                様式23HF01WK(59, cnt + wsize) = itm(30).TrimEnd.Replace("""", "")
                '被扶養者(5)
                様式23HF01WK(68, cnt + wsize) = itm(31).TrimEnd.Replace("""", "")
                '被扶養者(7)
                様式23HF01WK(77, cnt + wsize) = itm(32).TrimEnd.Replace("""", "")
                '被扶養者(9)
                様式23HF01WK(86, cnt + wsize) = itm(33).TrimEnd.Replace("""", "")
                '合計
                様式23HF01WK(95, cnt + wsize) = itm(34).TrimEnd.Replace("""", "")
                '件数
                様式23HF01WK(113, cnt + wsize) = itm(35).TrimEnd.Replace("""", "")


                '償還払い（計）－－－－－－－－10
                様式23HF01WK(212, cnt + wsize) = itm(44).TrimEnd.Replace("""", "")
                '被保険者
                様式23HF01WK(6, cnt + wsize) = itm(45).TrimEnd.Replace("""", "")
                '被扶養者(2)
                様式23HF01WK(15, cnt + wsize) = itm(46).TrimEnd.Replace("""", "")
                '被扶養者(4)
                様式23HF01WK(24, cnt + wsize) = itm(47).TrimEnd.Replace("""", "")
                '被扶養者(6)
                様式23HF01WK(33, cnt + wsize) = itm(48).TrimEnd.Replace("""", "")
                '被扶養者(8)
                様式23HF01WK(42, cnt + wsize) = itm(49).TrimEnd.Replace("""", "")
                '被扶養者(1)
                様式23HF01WK(51, cnt + wsize) = itm(50).TrimEnd.Replace("""", "")
                '被扶養者(3)
                様式23HF01WK(60, cnt + wsize) = itm(51).TrimEnd.Replace("""", "")
                '被扶養者(5)
                様式23HF01WK(69, cnt + wsize) = itm(52).TrimEnd.Replace("""", "")
                '被扶養者(7)
                様式23HF01WK(78, cnt + wsize) = itm(53).TrimEnd.Replace("""", "")
                '被扶養者(9)
                様式23HF01WK(87, cnt + wsize) = itm(54).TrimEnd.Replace("""", "")
                '合計
                様式23HF01WK(96, cnt + wsize) = itm(55).TrimEnd.Replace("""", "")
                '件数
                様式23HF01WK(114, cnt + wsize) = itm(56).TrimEnd.Replace("""", "")

                'その他の家族出産費（附加給付額）－－－－－－－－－－－－－－－－－－－－－ 
                様式23HF01WK(213, cnt + wsize) = itm(65).TrimEnd.Replace("""", "")
                '被保険者
                様式23HF01WK(7, cnt + wsize) = itm(66).TrimEnd.Replace("""", "")
                '被扶養者(2)
                様式23HF01WK(16, cnt + wsize) = itm(67).TrimEnd.Replace("""", "")
                '被扶養者(4)
                様式23HF01WK(25, cnt + wsize) = itm(68).TrimEnd.Replace("""", "")
                '被扶養者(6)
                様式23HF01WK(34, cnt + wsize) = itm(69).TrimEnd.Replace("""", "")
                '被扶養者(8)
                様式23HF01WK(43, cnt + wsize) = itm(70).TrimEnd.Replace("""", "")
                '被扶養者(1)
                様式23HF01WK(52, cnt + wsize) = itm(71).TrimEnd.Replace("""", "")
                '被扶養者(3)
                様式23HF01WK(61, cnt + wsize) = itm(72).TrimEnd.Replace("""", "")
                '被扶養者(5)
                様式23HF01WK(70, cnt + wsize) = itm(73).TrimEnd.Replace("""", "")
                '被扶養者(7)
                様式23HF01WK(79, cnt + wsize) = itm(74).TrimEnd.Replace("""", "")
                '被扶養者(9)
                様式23HF01WK(88, cnt + wsize) = itm(75).TrimEnd.Replace("""", "")
                '合計
                様式23HF01WK(97, cnt + wsize) = itm(76).TrimEnd.Replace("""", "")
                '件数
                様式23HF01WK(115, cnt + wsize) = itm(77).TrimEnd.Replace("""", "")

                '（１）　葬祭費－－－－－－－－－－－－－－－－－－－－
                '被保険者
                様式23HF01WK(214, cnt + wsize) = itm(86).TrimEnd.Replace("""", "")

                '件数 -10
                '被保険者
                様式23HF01WK(220, cnt + wsize) = itm(87).TrimEnd.Replace("""", "")
                '被扶養者(2)
                様式23HF01WK(221, cnt + wsize) = itm(88).TrimEnd.Replace("""", "")
                '被扶養者(4)
                様式23HF01WK(222, cnt + wsize) = itm(89).TrimEnd.Replace("""", "")
                '被扶養者(6)
                様式23HF01WK(223, cnt + wsize) = itm(90).TrimEnd.Replace("""", "")
                '被扶養者(8)
                様式23HF01WK(224, cnt + wsize) = itm(91).TrimEnd.Replace("""", "")
                '被扶養者(1)
                様式23HF01WK(225, cnt + wsize) = itm(92).TrimEnd.Replace("""", "")
                '被扶養者(3)
                様式23HF01WK(226, cnt + wsize) = itm(93).TrimEnd.Replace("""", "")
                '被扶養者(5)
                様式23HF01WK(227, cnt + wsize) = itm(94).TrimEnd.Replace("""", "")
                '被扶養者(7)
                様式23HF01WK(228, cnt + wsize) = itm(95).TrimEnd.Replace("""", "")
                '被扶養者(9)
                様式23HF01WK(229, cnt + wsize) = itm(96).TrimEnd.Replace("""", "")
                '合計
                様式23HF01WK(231, cnt + wsize) = itm(97).TrimEnd.Replace("""", "")

            End While
            ' When the file held no records, the slot added before the loop is removed again. If
            ' the array was Nothing on entry, this leaves it with a row dimension of length zero
            ' rather than Nothing.
            If cnt < 0 Then ReDim Preserve 様式23HF01WK(300, wsize - 1)
            parser.Close()

            ' True only when at least one line was read. An empty file gives back the one slot
            ' added before the loop.
            If cnt >= 0 Then 基023F1国WKIN = True

        Catch ex As Exception
            ' Uses the same wrapping as 基023F12続国入, with this method's name in front.
            Throw New Exception("基023F1国WKIN " & ex.Message, ex)
        Finally
            ' Runs on every exit path, so the file is released even when parsing throws.
            If parser IsNot Nothing Then parser.Close()
        End Try
    End Function

    ''' <summary>
    ''' WKへ区分セット
    ''' </summary>
    ''' <param name="gDIV"></param>
    ''' <returns></returns>
    Public Function 基023F1国WK_DIV(ByVal gDIV As String) As Boolean
        基023F1国WK_DIV = False

        Try
            ' If 様式23HF01WK was never loaded, GetLength throws a NullReferenceException, which the
            ' Catch rethrows.
            For ix As Integer = 0 To 様式23HF01WK.GetLength(1) - 1
                ' Only rows whose field 3 is blank receive gDIV. 基023F1国WKIN leaves field 3 blank
                ' on every row it adds, so calling this right after loading a file marks that
                ' file's rows and leaves rows marked by earlier calls unchanged. A Nothing field
                ' also counts as blank, because VB compares it equal to "".
                If 様式23HF01WK(3, ix) = "" Then
                    様式23HF01WK(3, ix) = gDIV
                End If
            Next

            基023F1国WK_DIV = True
        Catch ex As Exception
            ' Wraps the failure with this method's name in front, as the other methods do.
            Throw New Exception("基023F1国WK_DIV " & ex.Message, ex)
        Finally

        End Try
    End Function

#End Region


End Class
