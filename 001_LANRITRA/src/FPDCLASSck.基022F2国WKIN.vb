' Loads comma-separated Shift-JIS lines into the shared two-dimensional work array 様式22HF2WK and
' writes selected values back to the 様式22HF2 table as UPDATE statements. In the array, the first
' index is one of 301 field slots and the second index is one record. 基022F2国WKIN appends one
' record column per line, and 基022F2国WK_DIV fills slot 3 wherever it is empty. 基022F2国入 walks the
' columns and updates the table for records that pass its checks. The update compares slot 3 with
' 1 and the loader leaves slot 3 empty, so the division step has to run between loading and
' updating. Two private helpers check numeric text and escape quoted text before either goes into
' SQL.
Partial Public Class FPDCLASSck

    '
    '***************************************************************************
    '機能  : 各国WKデータを配列様式22HF2WKに取込む
    '
    '返り値: ブール　True  - 終了
    '           False - 取込対象ファイルなし
    '
    '機能説明: 返戻区分「2」を作成用様式22HF2WK配列に取込む
    '
    '備考  :
    '***************************************************************************
    Public Function 基022F2国WKIN(ByVal gFILE As String) As Boolean
        基022F2国WKIN = False
        ' Declared outside the Try so the Finally block can close the parser even when reading
        ' throws partway through the file.
        Dim fld As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            基022F2国WKIN = False

            ' A missing file returns False without touching 様式22HF2WK.
            If System.IO.File.Exists(gFILE) = False Then
                基022F2国WKIN = False
                Exit Function
            End If

            ' gRECORD counts the records read from this file, starting at -1 so it is 0 after the
            ' first line. Kidx is the column where this file's first record goes, which lets
            ' several files append to the same array.
            Dim gRECORD As Integer = -1
            Dim Kidx As Integer = 0

            ' Code page 932 is Shift-JIS, so Japanese text in the file is decoded with that
            ' encoding.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            fld = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            fld.TextFieldType = FileIO.FieldType.Delimited
            fld.SetDelimiters(",")

            ' The first dimension is fixed at slots 0 to 300 and only the second dimension grows.
            ' ReDim Preserve can only change the last dimension, which is why records run along
            ' it.
            If 様式22HF2WK Is Nothing Then
                ReDim 様式22HF2WK(300, 0)
                Kidx = 0
            Else
                ' With earlier data present, one column is added up front and Kidx points at it.
                ' For example, 5 existing columns (0 to 4) become 6, and Kidx is 5.
                ReDim Preserve 様式22HF2WK(300, UBound(様式22HF2WK, 2) + 1)
                Kidx = 様式22HF2WK.GetLength(1) - 1
            End If

            Dim fldata() As String

            Do Until fld.EndOfData
                fldata = fld.ReadFields
                Dim data() As String = Nothing
                ' data is padded to a fixed width, so the fixed indexes 1 to 32 below never run
                ' past a short line; any missing field reads as an empty string.
                ReDim data(500)
                For i As Integer = 0 To 499
                    If i <= fldata.Length - 1 Then
                        ' Commas, apostrophes and semicolons are stripped from every field before
                        ' it is stored.
                        data(i) = fldata(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        data(i) = ""
                    End If
                Next i

                gRECORD += 1
                ' The first record reuses the column prepared before the loop, and each later
                ' record adds a column. Record n of this file therefore sits at column Kidx + n.
                If gRECORD > 0 Then
                    ReDim Preserve 様式22HF2WK(300, UBound(様式22HF2WK, 2) + 1)
                End If
                ' All 301 slots start as empty strings, so slots the file does not fill (including
                ' 0 and 3) read as "" rather than Nothing. The update step stops at a Nothing in
                ' slot 0, so these records get past that check.
                For c As Integer = 0 To 様式22HF2WK.GetLength(0) - 1
                    様式22HF2WK(c, gRECORD + Kidx) = ""
                Next
                '基本情報
                様式22HF2WK(1, gRECORD + Kidx) = data(1).TrimEnd.Replace("""", "")            '都道府県番号
                様式22HF2WK(2, gRECORD + Kidx) = data(2).TrimEnd.Replace("""", "")            '保険者番号
                様式22HF2WK(4, gRECORD + Kidx) = data(3).TrimEnd.Replace("""", "")            '処理年月
                様式22HF2WK(5, gRECORD + Kidx) = data(4).TrimEnd.Replace("""", "")            '保険者名
                '入院外
                様式22HF2WK(59, gRECORD + Kidx) = data(5).TrimEnd.Replace("""", "")            '往診日数
                様式22HF2WK(68, gRECORD + Kidx) = data(6).TrimEnd.Replace("""", "")            '訪問診療日数
                様式22HF2WK(77, gRECORD + Kidx) = data(7).TrimEnd.Replace("""", "")            '処方診療日数
                様式22HF2WK(86, gRECORD + Kidx) = data(8).TrimEnd.Replace("""", "")            '訪問看護療養費日数
                様式22HF2WK(95, gRECORD + Kidx) = data(9).TrimEnd.Replace("""", "")            '点滴注射日数
                '入外食事
                様式22HF2WK(6, gRECORD + Kidx) = data(10).TrimEnd.Replace("""", "")            '長期３回目来院
                様式22HF2WK(60, gRECORD + Kidx) = data(11).TrimEnd.Replace("""", "")           '往診日数
                様式22HF2WK(69, gRECORD + Kidx) = data(12).TrimEnd.Replace("""", "")           '訪問診療日数
                様式22HF2WK(78, gRECORD + Kidx) = data(13).TrimEnd.Replace("""", "")           '処方診療日数
                様式22HF2WK(87, gRECORD + Kidx) = data(14).TrimEnd.Replace("""", "")           '訪問看護療養費日数
                様式22HF2WK(96, gRECORD + Kidx) = data(15).TrimEnd.Replace("""", "")           '点滴注射日数
                '医科歯科
                様式22HF2WK(7, gRECORD + Kidx) = data(16).TrimEnd.Replace("""", "")            '往診日数
                様式22HF2WK(61, gRECORD + Kidx) = data(17).TrimEnd.Replace("""", "")           '訪問診療日数
                様式22HF2WK(70, gRECORD + Kidx) = data(18).TrimEnd.Replace("""", "")           '処方診療日数
                様式22HF2WK(79, gRECORD + Kidx) = data(19).TrimEnd.Replace("""", "")           '訪問看護療養費日数
                様式22HF2WK(88, gRECORD + Kidx) = data(20).TrimEnd.Replace("""", "")           '後期長期往診
                様式22HF2WK(97, gRECORD + Kidx) = data(21).TrimEnd.Replace("""", "")           '後期長期訪問診療
                '薬剤
                様式22HF2WK(8, gRECORD + Kidx) = data(22).TrimEnd.Replace("""", "")            '往診日数
                様式22HF2WK(62, gRECORD + Kidx) = data(23).TrimEnd.Replace("""", "")           '訪問診療日数
                様式22HF2WK(71, gRECORD + Kidx) = data(24).TrimEnd.Replace("""", "")           '処方診療日数
                様式22HF2WK(80, gRECORD + Kidx) = data(25).TrimEnd.Replace("""", "")           '訪問看護療養費日数
                様式22HF2WK(89, gRECORD + Kidx) = data(26).TrimEnd.Replace("""", "")           '長期往診
                様式22HF2WK(98, gRECORD + Kidx) = data(27).TrimEnd.Replace("""", "")           '長期訪問診療
                'スキップ
                様式22HF2WK(199, gRECORD + Kidx) = data(28).TrimEnd.Replace("""", "")          '訪問診療患者数
                様式22HF2WK(200, gRECORD + Kidx) = data(29).TrimEnd.Replace("""", "")          '診療情報提供書
                様式22HF2WK(201, gRECORD + Kidx) = data(30).TrimEnd.Replace("""", "")          'しょうほう
                様式22HF2WK(202, gRECORD + Kidx) = data(31).TrimEnd.Replace("""", "")          '薬局
                様式22HF2WK(203, gRECORD + Kidx) = data(32).TrimEnd.Replace("""", "")          '割引

            Loop

            ' An empty file gives back the column added above.
            If gRECORD < 0 Then ReDim Preserve 様式22HF2WK(300, Kidx - 1)
            fld.Close()

            ' Returns True only when at least one line was read; an empty file returns False after
            ' the extra column has been removed.
            If gRECORD >= 0 Then
                基022F2国WKIN = True
            End If

            Exit Function
        Catch ex As Exception
            ' Errors are rethrown with the method name prefixed and the original exception kept as
            ' the inner exception.
            Throw New Exception("基022F2国WKIN " + ex.Message, ex)
        Finally
            If fld IsNot Nothing Then fld.Close()
        End Try
    End Function

    '
    '***************************************************************************
    '機能  : 各国WKデータから国にない保険者に訂正区分を設定する
    '
    '返り値: ブール　True  - 終了
    '
    '機能説明: 訂正区分を設定する
    '
    '備考  :
    '***************************************************************************
    Public Function 基022F2国WK_DIV(ByVal gDIV As String) As Boolean
        基022F2国WK_DIV = False

        Try
            ' Every record column is visited, including those from earlier loads. If 様式22HF2WK is
            ' Nothing, GetLength throws and the error is rethrown with the method name.
            For i As Integer = 0 To 様式22HF2WK.GetLength(1) - 1
                ' Only empty slots are filled, so records tagged by an earlier call keep their
                ' value. Calling this right after each load gives that file's records their own
                ' division value.
                If 様式22HF2WK(3, i) = "" Then
                    様式22HF2WK(3, i) = gDIV
                End If
            Next

            基022F2国WK_DIV = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基022F2国WK_DIV " + ex.Message, ex)
        End Try
    End Function


    '***************************************************************************
    '機能  : 様式22HF2基礎を入力する
    '
    '返り値: ブール　True  - 終了
    '
    '機能説明:
    '
    '備考  :
    '***************************************************************************
    Public Function 基022F2国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基022F2国入 = False

        Try
            ' With no loaded data, False is returned and no SQL runs.
            If 様式22HF2WK Is Nothing Then
                基022F2国入 = False
                Exit Function
            End If

            Dim sql As String = ""
            Dim sc As String
            Dim datacnt As Integer
            For i As Integer = 0 To 様式22HF2WK.GetLength(1) - 1

                ' Processing stops at the first column whose slot 0 is Nothing or whose slot 1 is
                ' empty, so a blank column ends the loop instead of being skipped.
                If 様式22HF2WK(0, i) Is Nothing OrElse 様式22HF2WK(1, i) = "" Then Exit For
                sc = 様式22HF2WK(0, i)

                ' A record is written only when ワーク参照2 returns 1 for the year and the slot 1 and
                ' slot 2 numbers, and slot 3 equals 1. The year goes to the lookup as yyyyMMdd
                ' after Date.Parse, which throws on unparseable text. Both numbers go through
                ' 数値項目_32, so an empty slot 2 throws. And evaluates both sides, so the lookup runs
                ' for every record.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 数値項目_32(様式22HF2WK(1, i)) & " AND HCD=" & 数値項目_32(様式22HF2WK(2, i)), 0) = 1 And 様式22HF2WK(3, i) = 1 Then

                    ' sc starts empty so the first assignment in the SET list has no leading
                    ' comma; every later assignment is preceded by ",".
                    sc = ""
                    sc = ""
                    sql = ""
                    sql = sql & "UPDATE 様式22HF2"
                    sql += "   SET "
                    'H01
                    sql = sql & sc & "H001 = " & Val(様式22HF2WK(4, i))
                    sc = ","
                    ' Text columns are wrapped in quotes after 文字項目_32 doubles any apostrophes.
                    sql = sql & sc & "H01001 = '" & 文字項目_32(様式22HF2WK(5, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01002 = '" & 文字項目_32(様式22HF2WK(6, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01003 = '" & 文字項目_32(様式22HF2WK(7, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01004 = '" & 文字項目_32(様式22HF2WK(8, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01005 = '" & 文字項目_32(様式22HF2WK(9, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01006 = '" & 文字項目_32(様式22HF2WK(10, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01007 = '" & 文字項目_32(様式22HF2WK(11, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01008 = '" & 文字項目_32(様式22HF2WK(12, i)) & "'"
                    sc = ","
                    sql = sql & sc & "H01009 = '" & 文字項目_32(様式22HF2WK(13, i)) & "'"
                    'H056
                    sc = ","
                    ' Each group of nine columns reads nine consecutive slots: H05601 to H05609
                    ' from slots 59 to 67, H057 from 68 to 76, H058 from 77 to 85, H059 from 86 to
                    ' 94 and H060 from 95 to 103.
                    sql = sql & sc & "H05601 = " & Val(様式22HF2WK(59, i))
                    '長期３回目来院
                    sc = ","
                    sql = sql & sc & "H05602 = " & Val(様式22HF2WK(60, i))
                    sc = ","
                    sql = sql & sc & "H05603 = " & Val(様式22HF2WK(61, i))
                    sc = ","
                    sql = sql & sc & "H05604 = " & Val(様式22HF2WK(62, i))
                    sc = ","
                    sql = sql & sc & "H05605 = " & Val(様式22HF2WK(63, i))
                    sc = ","
                    sql = sql & sc & "H05606 = " & Val(様式22HF2WK(64, i))
                    sc = ","
                    sql = sql & sc & "H05607 = " & Val(様式22HF2WK(65, i))
                    sc = ","
                    sql = sql & sc & "H05608 = " & Val(様式22HF2WK(66, i))
                    sc = ","
                    sql = sql & sc & "H05609 = " & Val(様式22HF2WK(67, i))
                    'H057
                    sc = ","
                    sql = sql & sc & "H05701 = " & Val(様式22HF2WK(68, i))
                    '長期３回目来院
                    sc = ","
                    sql = sql & sc & "H05702 = " & Val(様式22HF2WK(69, i))
                    sc = ","
                    sql = sql & sc & "H05703 = " & Val(様式22HF2WK(70, i))
                    sc = ","
                    sql = sql & sc & "H05704 = " & Val(様式22HF2WK(71, i))
                    sc = ","
                    sql = sql & sc & "H05705 = " & Val(様式22HF2WK(72, i))
                    sc = ","
                    sql = sql & sc & "H05706 = " & Val(様式22HF2WK(73, i))
                    sc = ","
                    sql = sql & sc & "H05707 = " & Val(様式22HF2WK(74, i))
                    sc = ","
                    sql = sql & sc & "H05708 = " & Val(様式22HF2WK(75, i))
                    sc = ","
                    sql = sql & sc & "H05709 = " & Val(様式22HF2WK(76, i))
                    'H058
                    sc = ","
                    sql = sql & sc & "H05801 = " & Val(様式22HF2WK(77, i))
                    '長期３回目来院
                    sc = ","
                    sql = sql & sc & "H05802 = " & Val(様式22HF2WK(78, i))
                    sc = ","
                    sql = sql & sc & "H05803 = " & Val(様式22HF2WK(79, i))
                    sc = ","
                    sql = sql & sc & "H05804 = " & Val(様式22HF2WK(80, i))
                    sc = ","
                    sql = sql & sc & "H05805 = " & Val(様式22HF2WK(81, i))
                    sc = ","
                    sql = sql & sc & "H05806 = " & Val(様式22HF2WK(82, i))
                    sc = ","
                    sql = sql & sc & "H05807 = " & Val(様式22HF2WK(83, i))
                    sc = ","
                    sql = sql & sc & "H05808 = " & Val(様式22HF2WK(84, i))
                    sc = ","
                    sql = sql & sc & "H05809 = " & Val(様式22HF2WK(85, i))
                    'H059
                    sc = ","
                    sql = sql & sc & "H05901 = " & Val(様式22HF2WK(86, i))
                    '長期３回目来院
                    sc = ","
                    sql = sql & sc & "H05902 = " & Val(様式22HF2WK(87, i))
                    sc = ","
                    sql = sql & sc & "H05903 = " & Val(様式22HF2WK(88, i))
                    sc = ","
                    sql = sql & sc & "H05904 = " & Val(様式22HF2WK(89, i))
                    sc = ","
                    sql = sql & sc & "H05905 = " & Val(様式22HF2WK(90, i))
                    sc = ","
                    sql = sql & sc & "H05906 = " & Val(様式22HF2WK(91, i))
                    sc = ","
                    sql = sql & sc & "H05907 = " & Val(様式22HF2WK(92, i))
                    sc = ","
                    sql = sql & sc & "H05908 = " & Val(様式22HF2WK(93, i))
                    sc = ","
                    sql = sql & sc & "H05909 = " & Val(様式22HF2WK(94, i))
                    'H060
                    sc = ","
                    sql = sql & sc & "H06001 = " & Val(様式22HF2WK(95, i))
                    '長期３回目来院
                    sc = ","
                    sql = sql & sc & "H06002 = " & Val(様式22HF2WK(96, i))
                    sc = ","
                    sql = sql & sc & "H06003 = " & Val(様式22HF2WK(97, i))
                    sc = ","
                    sql = sql & sc & "H06004 = " & Val(様式22HF2WK(98, i))
                    sc = ","
                    sql = sql & sc & "H06005 = " & Val(様式22HF2WK(99, i))
                    sc = ","
                    sql = sql & sc & "H06006 = " & Val(様式22HF2WK(100, i))
                    sc = ","
                    sql = sql & sc & "H06007 = " & Val(様式22HF2WK(101, i))
                    sc = ","
                    sql = sql & sc & "H06008 = " & Val(様式22HF2WK(102, i))
                    sc = ","
                    sql = sql & sc & "H06009 = " & Val(様式22HF2WK(103, i))
                    'H056I
                    sc = ","
                    sql = sql & sc & "H056I = " & Val(様式22HF2WK(199, i))
                    'H057I
                    sc = ","
                    sql = sql & sc & "H057I = " & Val(様式22HF2WK(200, i))
                    'H058I
                    sc = ","
                    sql = sql & sc & "H058I = " & Val(様式22HF2WK(201, i))
                    'H059I
                    sc = ","
                    sql = sql & sc & "H059I = " & Val(様式22HF2WK(202, i))
                    'H060I
                    sc = ","
                    sql = sql & sc & "H060I = " & Val(様式22HF2WK(203, i))
                    sc = ","

                    sql += " WHERE "
                    ' The WHERE clause uses pﾈﾝﾄﾞ as given, quoted, while the lookup above used
                    ' its parsed yyyyMMdd form, so the two keys are formatted differently.
                    sql = sql & "年度 = '" & 文字項目_32(pﾈﾝﾄﾞ) & "'"
                    sql = sql & " AND 都道府県番号 = " & 数値項目_32(様式22HF2WK(1, i))
                    sql = sql & " AND 保険者番号 = " & 数値項目_32(様式22HF2WK(2, i))
                    'SQL実行
                    datacnt = DBC.ExecuteSql5(sql) 'datacount='値の絶対数
                End If
            Next

            基022F2国入 = True
            Exit Function

        Catch ex As Exception
            Throw New Exception("基022F2国入 " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks that v is integer text before it is concatenated unquoted into SQL, and returns it
    ''' unchanged.
    ''' </summary>
    Private Function 数値項目_32(ByVal v As String) As String
        Dim n As Long
        ' NumberStyles.Integer allows surrounding whitespace and a leading sign, so " 13" and "-2"
        ' pass, while "", "1.5" and "13a" throw ArgumentException. Values outside the Long range
        ' also fail.
        If v Is Nothing OrElse Not Long.TryParse(v, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New ArgumentException("数値項目が不正です: " & v)
        End If
        ' The original text is returned rather than n, so any surrounding spaces stay in the SQL.
        Return v
    End Function

    Private Function 文字項目_32(ByVal v As String) As String
        If v Is Nothing Then Return v
        ' Each apostrophe is doubled, so O'K becomes O''K and the text stays inside its quoted SQL
        ' literal; Nothing is returned as is.
        Return v.Replace("'", "''")
    End Function


End Class
