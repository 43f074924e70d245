' Writes review counts as CSV lines, one per year, prefecture and insurer, into a file encoded in
' code page 932. Each function reads one 様式22 table with its own set of count columns and opens
' pPATH in append mode. For each row it writes a quoted key, then zero placeholders, then the
' counts. The functions share the class fields OUTCNT, which each call resets and uses to count
' its own lines, and CHKCNT, which adds those counts up across calls. Calls on the same path add
' their lines one after another, and a file that is still empty after a call is removed.
Imports System.Data.Odbc
Partial Public Class FPDCLASSck
    '**************************************************************************
    '   機能：審査情報出力処理（基金統計、年度集計 の　年度別審査件数テーブル更新
    '   変数：pPATH     :[INP] 出力ファイル
    '       ：pINDX     :[INP] 行インデックス
    '        ：p行     :[INP] 行  基金
    '**************************************************************************
    Public Function 基FD022F105(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                           ByVal pﾈﾝﾄﾞ As String,
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Writes one CSV line for each row of 様式22HF12 that matches the year, prefecture and
        ' insurer, using the four count columns chosen by pINDX. It returns True, and it deletes
        ' the file at pPATH if no line was written and the file is empty.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim WK_RECEIPT As String = ""
        ' fst is True while objSw is open and the normal path has not closed it yet, so the
        ' Finally block closes the writer only when an exception left it open.
        Dim fst As Boolean = False

        'テーブルの読込み
        SQLtxt = "select "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' pINDX chooses the column set by a two-digit suffix: pINDX 3 selects H06303 through
        ' H06603. Each is renamed to tb1_H063 to tb1_H066, so the row loop reads the same names
        ' whatever pINDX is.
        SQLtxt += ",tb1.H063" + pINDX.ToString("00") + " As tb1_H063"
        SQLtxt += ",tb1.H064" + pINDX.ToString("00") + " As tb1_H064"
        SQLtxt += ",tb1.H065" + pINDX.ToString("00") + " As tb1_H065"
        SQLtxt += ",tb1.H066" + pINDX.ToString("00") + " As tb1_H066"

        SQLtxt += " from 様式22HF12 As tb1 "

        ' The year is compared as a quoted string with any single quote doubled. The prefecture
        ' and insurer numbers go through Val, so "013" becomes 13 and text with no leading digits
        ' becomes 0.
        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F105 = False
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' Opening with append True creates pPATH if it is missing and keeps its earlier lines.
        ' This happens before Try, so an error here reaches the caller without the method-name
        ' prefix, and the Finally block does not run.
        Dim objSw As New System.IO.StreamWriter(pPATH, True, sjis)

        fst = True
        Try
            ' OUTCNT is a class field, reset here so that the Finally block sees only this call's
            ' line count.
            OUTCNT = 0
            ' RS stays Nothing if ExecuteSql2 throws, which is why the Finally block checks it
            ' before disposing.
            RS = DBC.ExecuteSql2(SQLtxt)
            If RS.HasRows Then
                Do While RS.Read
                    ' The year column is converted to DateTime and only its four-digit year is
                    ' used. A value that cannot convert raises an exception, which is rethrown
                    ' with the method name.
                    Dim wk_年度 As DateTime = RS!tb1_年度

                    Dim wk_ﾈﾝﾄﾞ As String = RS!tb1_年度
                    Dim wk_都道府県名 As String = RS!tb1_都道府県番号

                    Dim wk_OLDHCD As String
                    ' Refer looks up OLDHCD in 保険者マスタ for this row's insurer. A result of "0" is
                    ' treated like blank, so the table's own insurer number is used instead.
                    wk_OLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If wk_OLDHCD = "0" Then
                        wk_OLDHCD = ""
                    End If
                    ' Val followed by "000" pads the number to three digits: insurer 7 with OLDHCD
                    ' "0" gives "007", and OLDHCD "12" gives "012".
                    Dim wk_保険者番号 As String = Val(CStr(If(wk_OLDHCD = "", RS!tb1_保険者番号, wk_OLDHCD))).ToString("000")

                    Dim wk_行 As String = p行.ToString("00")

                    WK_RECEIPT = ""
                    ' The quoted key is "2F1", the two-digit row, the last two digits of the year,
                    ' the two-digit prefecture and the three-digit insurer. For example, p行 5,
                    ' year 2023, prefecture 13 and insurer "007" give "2F1052313007".
                    WK_RECEIPT = WK_RECEIPT & """" & "2F1" & wk_行
                    WK_RECEIPT = WK_RECEIPT & wk_年度.ToString("yyyy").Substring(2, 2)
                    WK_RECEIPT = WK_RECEIPT & Val(RS!tb1_都道府県番号).ToString("00")
                    WK_RECEIPT = WK_RECEIPT & wk_保険者番号 & """"

                    WK_RECEIPT = WK_RECEIPT & ","
                    ' Three zero fields come before the four counts, so each line has eight
                    ' fields: the key, three zeros and H063 to H066.
                    WK_RECEIPT = WK_RECEIPT & 0
                    WK_RECEIPT = WK_RECEIPT & ","
                    WK_RECEIPT = WK_RECEIPT & 0
                    WK_RECEIPT = WK_RECEIPT & ","
                    WK_RECEIPT = WK_RECEIPT & 0

                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H063     'H063:（63）一次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H064     'H064:（64）一次審査非該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H065     'H065:（65）二次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H066     'H066:（66）二次審査非該当件数

                    ' Each line passes through CNM_CUT before it is written, and OUTCNT grows by
                    ' one per row.
                    objSw.WriteLine(CNM_CUT(WK_RECEIPT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            ' On the normal path the writer is closed here and fst is cleared, so the Finally
            ' block does not close it again. GoTo bye still runs the Finally block before reaching
            ' the label.
            objSw.Close()
            fst = False
            GoTo bye
        Catch ex As Exception
            ' The exception is rethrown with the method name in front of the message, and the
            ' original is kept as the inner exception.
            Throw New Exception("基FD022F105 " & ex.Message, ex)
        Finally
            If fst = True Then objSw.Close()

            ' The file at pPATH is deleted only while it is empty, so lines that earlier calls
            ' appended to the same path are kept when this call writes none.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' When the file is kept, CHKCNT grows by this call's lines. After an exception
                ' partway through, OUTCNT holds the lines already written, and those are still
                ' added before the exception leaves.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed whatever the outcome, including when a row read fails
            ' partway.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
bye:

        基FD022F105 = True
    End Function
    '**************************************************************************
    '   機能：審査情報出力処理（基金統計、年度集計 の　年度別審査件数テーブル更新
    '   変数：pPATH     :[INP] 出力ファイル
    '       ：pINDX     :[INP] 行インデックス
    '        ：p行     :[INP] 行  基金
    '**************************************************************************
    Public Function 基FD022F106(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                           ByVal pﾈﾝﾄﾞ As String,
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean                            '調剤

        Dim RS As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim WK_RECEIPT As String = ""
        Dim fst As Boolean = False

        'テーブルの読込み
        SQLtxt = "select "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' The layout is the same as 基FD022F105, but the data comes from 様式22HF13 with columns H113
        ' to H116. pINDX 12, for example, selects H11312 through H11612.
        SQLtxt += ",tb1.H113" + pINDX.ToString("00") + " As tb1_H113"
        SQLtxt += ",tb1.H114" + pINDX.ToString("00") + " As tb1_H114"
        SQLtxt += ",tb1.H115" + pINDX.ToString("00") + " As tb1_H115"
        SQLtxt += ",tb1.H116" + pINDX.ToString("00") + " As tb1_H116"

        SQLtxt += " from 様式22HF13 As tb1 "

        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' As above, Val turns the prefecture and insurer arguments into plain numbers, dropping
        ' leading zeros.
        SQLtxt += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F106 = False
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' The writer appends in code page 932, so repeated calls with one pPATH collect their
        ' lines in one file.
        Dim objSw As New System.IO.StreamWriter(pPATH, True, sjis)

        fst = True
        Try
            ' OUTCNT is reset for each call; the Finally block adds it to CHKCNT.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLtxt)
            If RS.HasRows Then
                Do While RS.Read
                    Dim wk_年度 As DateTime = RS!tb1_年度

                    Dim wk_ﾈﾝﾄﾞ As String = RS!tb1_年度
                    Dim wk_都道府県名 As String = RS!tb1_都道府県番号

                    Dim wk_OLDHCD As String
                    wk_OLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If wk_OLDHCD = "0" Then
                        wk_OLDHCD = ""
                    End If
                    Dim wk_保険者番号 As String = Val(CStr(If(wk_OLDHCD = "", RS!tb1_保険者番号, wk_OLDHCD))).ToString("000")

                    Dim wk_行 As String = p行.ToString("00")

                    WK_RECEIPT = ""
                    ' The key uses the same "2F1" prefix and p行 as 基FD022F105. Both functions
                    ' therefore produce the same key for the same row, year, prefecture and
                    ' insurer; only the source table differs.
                    WK_RECEIPT = WK_RECEIPT & """" & "2F1" & wk_行
                    WK_RECEIPT = WK_RECEIPT & wk_年度.ToString("yyyy").Substring(2, 2)
                    WK_RECEIPT = WK_RECEIPT & Val(RS!tb1_都道府県番号).ToString("00")
                    WK_RECEIPT = WK_RECEIPT & wk_保険者番号 & """"

                    WK_RECEIPT = WK_RECEIPT & ","
                    ' Three zeros, then the four counts: eight fields per line.
                    WK_RECEIPT = WK_RECEIPT & 0
                    WK_RECEIPT = WK_RECEIPT & ","
                    WK_RECEIPT = WK_RECEIPT & 0
                    WK_RECEIPT = WK_RECEIPT & ","
                    WK_RECEIPT = WK_RECEIPT & 0

                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H113     'H113:（63）一次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H114     'H114:（64）一次審査非該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H115     'H115:（65）二次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H116     'H116:（66）二次審査非該当件数

                    objSw.WriteLine(CNM_CUT(WK_RECEIPT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objSw.Close()
            fst = False
            GoTo bye
        Catch ex As Exception
            ' The failure is rethrown with this method's name in front of the message, keeping the
            ' original as the inner exception.
            Throw New Exception("基FD022F106 " & ex.Message, ex)
        Finally

            ' The writer is closed here only when an exception skipped the normal close.
            If fst = True Then objSw.Close()

            ' As in 基FD022F105, this deletes the file only while it is empty, keeping lines
            ' earlier calls appended, when this call wrote none.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed here on every exit from the Try block.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
bye:

        基FD022F106 = True
    End Function
    '**************************************************************************
    '   機能：審査情報出力処理（基金統計、年度集計 の　年度別審査件数テーブル更新
    '   変数：pPATH     :[INP] 出力ファイル
    '**************************************************************************
    Public Function 基FD022F113(ByVal pPATH As String,
                           ByVal pﾈﾝﾄﾞ As String,
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean   '一般分子

        Dim RS As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim WK_RECEIPT As String = ""
        Dim fst As Boolean = False

        'テーブルの読込み
        SQLtxt = "select "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' Eleven count columns are read with fixed names. Unlike the two functions above, no pINDX
        ' suffix is involved, and the row in the key is fixed.
        SQLtxt += ",tb1.H011I As tb1_H011I"             'H011I:（2）一次審査該当件数（予定含む）
        SQLtxt += ",tb1.H012I As tb1_H012I"             'H012I:（3）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H013I As tb1_H013I"             'H013I:（6）一次審査非該当件数（予定含む）
        SQLtxt += ",tb1.H014I As tb1_H014I"             'H014I:（7）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H015I As tb1_H015I"             'H015I:（10）二次審査該当件数
        SQLtxt += ",tb1.H016I As tb1_H016I"             'H016I:（11）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H017I As tb1_H017I"             'H017I:（14）二次審査非該当件数（1次非該当の処理未済数含む）
        SQLtxt += ",tb1.H018I As tb1_H018I"             'H018I:（15）　　　　上記のうち抽出件数
        SQLtxt += ",tb1.H019I As tb1_H019I"             'H019I:（18）過誤調整一次資料該当件数
        SQLtxt += ",tb1.H020I As tb1_H020I"             'H020I:（19）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H022I As tb1_H022I"             'H022I:（25・26計）×80／100　＊被保険者所在地特例未適用

        ' The source here is 様式22HF1, filtered by the same three keys as the other functions.
        SQLtxt += " from 様式22HF1 As tb1 "

        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F113 = False
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' The file is opened for append in code page 932 before the Try, as in the other
        ' functions.
        Dim objSw As New System.IO.StreamWriter(pPATH, True, sjis)

        fst = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLtxt)
            If RS.HasRows Then
                Do While RS.Read
                    Dim wk_年度 As DateTime = RS!tb1_年度

                    Dim wk_ﾈﾝﾄﾞ As String = RS!tb1_年度
                    Dim wk_都道府県名 As String = RS!tb1_都道府県番号

                    Dim wk_OLDHCD As String
                    wk_OLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If wk_OLDHCD = "0" Then
                        wk_OLDHCD = ""
                    End If
                    Dim wk_保険者番号 As String = Val(CStr(If(wk_OLDHCD = "", RS!tb1_保険者番号, wk_OLDHCD))).ToString("000")

                    WK_RECEIPT = ""
                    ' The fixed prefix "2F125" gives the same key layout as the functions above
                    ' with row 25: year 2023, prefecture 13 and insurer "007" give "2F1252313007".
                    WK_RECEIPT = WK_RECEIPT & """" & "2F125" & wk_年度.ToString("yyyy").Substring(2, 2)
                    WK_RECEIPT = WK_RECEIPT & Val(RS!tb1_都道府県番号).ToString("00")
                    WK_RECEIPT = WK_RECEIPT & wk_保険者番号 & """"

                    ' A single zero comes before the eleven counts, giving thirteen fields per
                    ' line.
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H011I    'H011I:（2）一次審査該当件数（予定含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H012I    'H012I:（3）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H013I    'H013I:（6）一次審査非該当件数（予定含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H014I    'H014I:（7）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H015I    'H015I:（10）二次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H016I    'H016I:（11）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H017I    'H017I:（14）二次審査非該当件数（1次非該当の処理未済数含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H018I    'H018I:（15）　　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H019I    'H019I:（18）過誤調整一次資料該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H020I    'H020I:（19）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H022I    'H022I:（25・26計）×80／100　＊被保険者所在地特例未適用

                    objSw.WriteLine(CNM_CUT(WK_RECEIPT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objSw.Close()
            fst = False
            GoTo bye
        Catch ex As Exception
            ' The failure is rethrown with the method name in front, keeping the original as the
            ' inner exception.
            Throw New Exception("基FD022F113 " & ex.Message, ex)
        Finally

            If fst = True Then objSw.Close()

            ' The file is deleted when this call wrote no line and it is empty, so lines earlier
            ' calls appended to it stay.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT gets this call's line count whenever the file is kept.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
bye:

        基FD022F113 = True
    End Function
    '**************************************************************************
    '   機能：審査情報出力処理（基金統計、年度集計 の　年度別審査件数テーブル更新
    '   変数：pPATH     :[INP] 出力ファイル
    '**************************************************************************
    Public Function 基FD022F114(ByVal pPATH As String,
                           ByVal pﾈﾝﾄﾞ As String,
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean   '調剤分子

        Dim RS As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim WK_RECEIPT As String = ""
        Dim fst As Boolean = False

        'テーブルの読込み
        SQLtxt = "select "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' Four fixed columns, H023I to H026I, are read from 様式22HF12, the same table 基FD022F105
        ' uses.
        SQLtxt += ",tb1.H023I As tb1_H023I"             'H023I:（2）一次審査該当件数（予定含む）
        SQLtxt += ",tb1.H024I As tb1_H024I"             'H024I:（3）　　　上記のうち抽出件数
        SQLtxt += ",tb1.H025I As tb1_H025I"             'H025I:（6）一次審査非該当件数（予定含む）
        SQLtxt += ",tb1.H026I As tb1_H026I"             'H026I:（7）　　　上記のうち抽出件数

        SQLtxt += " from 様式22HF12 As tb1 "

        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F114 = False
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        Dim objSw As New System.IO.StreamWriter(pPATH, True, sjis)

        fst = True
        Try
            OUTCNT = 0
            ' Any failure from here on is rethrown with the method name, after the Finally block
            ' has run.
            RS = DBC.ExecuteSql2(SQLtxt)
            If RS.HasRows Then
                Do While RS.Read
                    Dim wk_年度 As DateTime = RS!tb1_年度

                    Dim wk_ﾈﾝﾄﾞ As String = RS!tb1_年度
                    Dim wk_都道府県名 As String = RS!tb1_都道府県番号

                    Dim wk_OLDHCD As String
                    wk_OLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If wk_OLDHCD = "0" Then
                        wk_OLDHCD = ""
                    End If
                    Dim wk_保険者番号 As String = Val(CStr(If(wk_OLDHCD = "", RS!tb1_保険者番号, wk_OLDHCD))).ToString("000")

                    WK_RECEIPT = ""
                    ' The prefix "2F126" puts these lines at row 26 in the same key layout.
                    WK_RECEIPT = WK_RECEIPT & """" & "2F126" & wk_年度.ToString("yyyy").Substring(2, 2)
                    WK_RECEIPT = WK_RECEIPT & Val(RS!tb1_都道府県番号).ToString("00")
                    WK_RECEIPT = WK_RECEIPT & wk_保険者番号 & """"

                    ' Three zeros, then the four counts: eight fields per line, as in 基FD022F105.
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H023I    'H023I:（2）一次審査該当件数（予定含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H024I    'H024I:（3）　　　上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H025I    'H025I:（6）一次審査非該当件数（予定含む）
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H026I    'H026I:（7）　　　上記のうち抽出件数


                    objSw.WriteLine(CNM_CUT(WK_RECEIPT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objSw.Close()
            fst = False
            GoTo bye
        Catch ex As Exception
            Throw New Exception("基FD022F114 " & ex.Message, ex)
        Finally

            ' This closes the writer only when an exception left it open.
            If fst = True Then objSw.Close()

            ' This removes the file only when this call wrote nothing and the file is still empty,
            ' which covers the empty file the append-mode writer creates. Otherwise CHKCNT grows
            ' by OUTCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
bye:

        基FD022F114 = True
    End Function
    '**************************************************************************
    '   機能：審査情報出力処理（基金統計、年度集計 の　年度別審査件数テーブル更新
    '   変数：pPATH     :[INP] 出力ファイル
    '**************************************************************************
    Public Function 基FD022F115(ByVal pPATH As String,
                           ByVal pﾈﾝﾄﾞ As String,
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean   '調剤分子

        Dim RS As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim WK_RECEIPT As String = ""
        Dim fst As Boolean = False

        'テーブルの読込み
        SQLtxt = "select "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' The second-review counts H093I to H096I come from 様式22HF13, the same table 基FD022F106
        ' uses.
        SQLtxt += ",tb1.H093I As tb1_H093I"             'H093I:（10）二次審査該当件数
        SQLtxt += ",tb1.H094I As tb1_H094I"             'H094I:（11）上記のうち抽出件数
        SQLtxt += ",tb1.H095I As tb1_H095I"             'H095I:（14）二次審査非該当件数
        SQLtxt += ",tb1.H096I As tb1_H096I"             'H096I:（15）上記のうち抽出件数

        SQLtxt += " from 様式22HF13 As tb1 "

        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQLtxt += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F115 = False
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
        ' The file is opened for append in code page 932 before the Try, so an open failure is not
        ' wrapped.
        Dim objSw As New System.IO.StreamWriter(pPATH, True, sjis)

        fst = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLtxt)
            If RS.HasRows Then
                Do While RS.Read
                    Dim wk_年度 As DateTime = RS!tb1_年度

                    Dim wk_ﾈﾝﾄﾞ As String = RS!tb1_年度
                    Dim wk_都道府県名 As String = RS!tb1_都道府県番号

                    Dim wk_OLDHCD As String
                    wk_OLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If wk_OLDHCD = "0" Then
                        wk_OLDHCD = ""
                    End If
                    Dim wk_保険者番号 As String = Val(CStr(If(wk_OLDHCD = "", RS!tb1_保険者番号, wk_OLDHCD))).ToString("000")

                    WK_RECEIPT = ""
                    ' The prefix "2F127" puts these lines at row 27 in the same key layout.
                    WK_RECEIPT = WK_RECEIPT & """" & "2F127" & wk_年度.ToString("yyyy").Substring(2, 2)
                    WK_RECEIPT = WK_RECEIPT & Val(RS!tb1_都道府県番号).ToString("00")
                    WK_RECEIPT = WK_RECEIPT & wk_保険者番号 & """"

                    ' Three zeros, then the four counts: eight fields per line.
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & 0
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H093I    'H093I:（10）二次審査該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H094I    'H094I:（11）上記のうち抽出件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H095I    'H095I:（14）二次審査非該当件数
                    WK_RECEIPT = WK_RECEIPT & "," & RS!tb1_H096I    'H096I:（15）上記のうち抽出件数


                    objSw.WriteLine(CNM_CUT(WK_RECEIPT))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objSw.Close()
            fst = False
            GoTo bye
        Catch ex As Exception
            ' The failure is rethrown with the method name in front, keeping the original as the
            ' inner exception.
            Throw New Exception("基FD022F115 " & ex.Message, ex)
        Finally

            If fst = True Then objSw.Close()

            ' The file is deleted when this call wrote no line and it is empty, so lines earlier
            ' calls appended to it stay.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed on every exit; it is still Nothing if the query itself
            ' failed.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
bye:

        基FD022F115 = True
    End Function
End Class
