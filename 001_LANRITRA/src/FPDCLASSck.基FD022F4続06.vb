' Exports rows from the 様式22HF4N, 様式22HF42N and 様式22HF43N tables as comma-separated lines appended
' to a code page 932 (Shift_JIS) text file, with one function per output line type. Each function
' builds a query for one 年度, 都道府県番号 and 保険者番号 and reads it through DBC.ExecuteSql2. For every row
' it writes a quoted key followed by fixed zeros and selected columns, passing each line through
' CNM_CUT. The functions share the class fields OUTCNT and CHKCNT: each call resets OUTCNT and
' counts its own lines in it, while CHKCNT adds up those counts across calls. Several calls with
' the same pPATH therefore build one file in call order, and a file left empty is deleted.
' Failures after the file is opened come back as an exception that starts with the function name.
Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Writes one line for each matching 様式22HF43N row. pINDX chooses which H192/H195/H198 columns
    ''' are read and p行 becomes part of the key, so one function yields a family of line types from
    ''' one table. It returns True on normal completion and never returns False, because every
    ''' failure path ends in a throw.
    ''' </summary>
    Public Function 基FD022F4続06(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer,
                       ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim drZ0ZIKx As OdbcDataReader = Nothing
        Dim SQL As String = ""
        ' Holds the output line being assembled for the current row and is reset at the start of
        ' each row.
        Dim clmAry As String = ""

        '// 出力SQL編集 _U_
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is formatted with two digits to form the column suffix, so pINDX=3 reads H19203,
        ' H19503 and H19803. Values of 100 or more give three digits, and every built name must
        ' match a real column.
        SQL = SQL & ",tb1.H192" & pINDX.ToString("00") & " As tb1_H192"
        SQL = SQL & ",tb1.H195" & pINDX.ToString("00") & " As tb1_H195"
        SQL = SQL & ",tb1.H198" & pINDX.ToString("00") & " As tb1_H198"
        SQL = SQL & " from 様式22HF43N As tb1 "
        ' 年度 is compared as a quoted literal with its single quotes doubled. The two numbers pass
        ' through Val so that only a numeric literal reaches the SQL: "013" becomes 13, and text
        ' with no leading digits becomes 0.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        ' Rows are written in the order the query returns them. Because the WHERE clause fixes all
        ' three keys, this order only matters when the table holds several rows for the same key.
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '// 処理終了
        基FD022F4続06 = False

        '//20231003_ファイル新規[S]
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened in append mode before the Try, so lines written by an earlier call
        ' for the same pPATH are kept and a missing file is created. If the open itself fails, the
        ' exception leaves unwrapped and no cleanup runs.
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        '//20231003_ファイル新規[E]

        Dim fileOpn As Boolean = True

        ' fileOpn stays True until the normal path closes the writer. The Finally block uses it to
        ' know whether it still has to close the file after an exception.
        Try
            '//件数初期化
            OUTCNT = 0

            '//DB読取
            drZ0ZIKx = DBC.ExecuteSql2(SQL)

            '// データがある場合
            If drZ0ZIKx.HasRows Then
                ' Read advances before each row is used, so the loop handles the first row and
                ' stops after the last.
                Do Until drZ0ZIKx.Read = False

                    ' The value is converted implicitly to Date, and only its year is used later,
                    ' as two digits.
                    Dim 年度 As Date = drZ0ZIKx.Item("tb1_年度")
                    Dim w保険者番号 As String = ""
                    Dim 都道府県番号 As String = drZ0ZIKx.Item("tb1_都道府県番号")

                    ' The insurer part of the key prefers the OLDHCD value that Refer returns from
                    ' 保険者マスタ for this row's 保険者番号. A result of "0" or an empty result falls back
                    ' to the row's own 保険者番号. A Nothing result also compares equal to "" here, so
                    ' it falls back too.
                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & drZ0ZIKx.Item("tb1_保険者番号"))
                    w保険者番号 = If(w保険者番号 = "0", "", w保険者番号)
                    ' Val followed by "000" pads the code to three digits: a fallback of 7 gives
                    ' "007", "123" stays "123", 1234 keeps four digits, and text with no leading
                    ' digits becomes "000".
                    w保険者番号 = Val(CStr(If(w保険者番号 <> "", w保険者番号, drZ0ZIKx.Item("tb1_保険者番号")))).ToString("000")




                    clmAry = ""        '項目名
                    ' The quoted key joins "2F8", p行 in two digits, the last two digits of the
                    ' year, the prefecture number in two digits and the insurer code. For p行=6, 年度
                    ' in 2023, prefecture 13 and insurer 5, the key is "2F8062313005".
                    clmAry = clmAry & """" & "2F8" & p行.ToString("00") & 年度.ToString("yyyy").Substring(2, 2) & Val(drZ0ZIKx.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """" & ","
                    ' The zeros fill the positions around the three read values, giving ten fields
                    ' in all: key, 0, 0, H192, 0, 0, H195, 0, 0, H198.
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H192") & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H195") & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H198")

                    '■データ書込み
                    objWriter.WriteLine(CNM_CUT(clmAry))
                    ' OUTCNT rises only after WriteLine returns, so it counts the lines that were
                    ' handed to the writer.
                    OUTCNT += 1
                Loop
            End If

            '**ファイルを閉じる
            objWriter.Close()
            ' This flag is cleared right after the close so that the Finally block does not close
            ' the writer a second time.
            fileOpn = False

            ' Jumps past the Try to the label. The Finally block still runs first, and then the
            ' function returns True.
            GoTo err1

        Catch ex As Exception
            ' Puts the function name in front of the message and keeps the original as the inner
            ' exception. The Finally block still runs, so the file is closed and CHKCNT gains any
            ' lines counted before the failure.
            Throw New Exception("基FD022F4続06 " & ex.Message, ex)
        Finally
            ' This branch is reached only when an exception skipped the normal close.
            If fileOpn = True Then
                '**ファイルを閉じる
                objWriter.Close()
            End If

            ' OUTCNT counts only this call's rows; a file that already held rows from earlier
            ' calls is kept when this call writes none, and only an empty one is deleted. The writer is closed above first,
            ' because an open file cannot be deleted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' Whenever the file is kept, this call's count is added, so CHKCNT totals the
                ' lines of every call whose output survives.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader stays Nothing if ExecuteSql2 threw, which is why it is checked before
            ' Dispose.
            If drZ0ZIKx IsNot Nothing Then
                drZ0ZIKx.Dispose()
            End If

        End Try
' Only the GoTo on the normal path reaches this label, because the Catch always throws.
err1:

        基FD022F4続06 = True

    End Function



    ''' <summary>
    ''' Follows the same flow as 基FD022F4続06, but reads 様式22HF4N with the fixed key prefix "2F825"
    ''' and takes no index or line parameter. Each row yields twelve fields: the key, one zero, then
    ''' the ten columns H091I to H100I in order.
    ''' </summary>
    Public Function 基FD022F4続13(ByVal pPATH As String,
                                          ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim drZ0ZIKx As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim clmAry As String = ""

        '// 出力SQL編集 _U_
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H091I As tb1_H091I"
        SQL = SQL & ",tb1.H092I As tb1_H092I"
        SQL = SQL & ",tb1.H093I As tb1_H093I"
        SQL = SQL & ",tb1.H094I As tb1_H094I"
        SQL = SQL & ",tb1.H095I As tb1_H095I"
        SQL = SQL & ",tb1.H096I As tb1_H096I"
        SQL = SQL & ",tb1.H097I As tb1_H097I"
        SQL = SQL & ",tb1.H098I As tb1_H098I"
        SQL = SQL & ",tb1.H099I As tb1_H099I"
        SQL = SQL & ",tb1.H100I As tb1_H100I"
        SQL = SQL & " from 様式22HF4N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '// 処理終了
        基FD022F4続13 = False

        '//20231003_ファイル新規[S]
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is appended to as in the other functions, so calling several of them with one
        ' pPATH fills a single file in call order.
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        '//20231003_ファイル新規[E]

        Dim fileOpn As Boolean = True

        Try
            '//件数初期化
            OUTCNT = 0

            '//DB読取
            drZ0ZIKx = DBC.ExecuteSql2(SQL)

            '// データがある場合
            If drZ0ZIKx.HasRows Then
                Do Until drZ0ZIKx.Read = False

                    Dim 年度 As Date = drZ0ZIKx.Item("tb1_年度")
                    Dim w保険者番号 As String = ""
                    Dim 都道府県番号 As String = drZ0ZIKx.Item("tb1_都道府県番号")

                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & drZ0ZIKx.Item("tb1_保険者番号"))
                    w保険者番号 = If(w保険者番号 = "0", "", w保険者番号)
                    ' The insurer code uses the same rule as the other functions: Refer's OLDHCD
                    ' value unless it is "0" or empty, else the row's own number, padded to three
                    ' digits.
                    w保険者番号 = Val(CStr(If(w保険者番号 <> "", w保険者番号, drZ0ZIKx.Item("tb1_保険者番号")))).ToString("000")




                    clmAry = ""        '項目名
                    ' Example: 年度 in 2021, prefecture 1 and insurer 250 give "2F825" & "21" & "01"
                    ' & "250", which is written as "2F8252101250" in quotes.
                    clmAry = clmAry & """" & "2F825" & 年度.ToString("yyyy").Substring(2, 2) & Val(drZ0ZIKx.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """" & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H091I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H092I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H093I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H094I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H095I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H096I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H097I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H098I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H099I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H100I")

                    '■データ書込み
                    objWriter.WriteLine(CNM_CUT(clmAry))
                    ' This call's line count is what the Finally block uses to decide between
                    ' deleting the file and adding to CHKCNT.
                    OUTCNT += 1
                Loop
            End If

            '**ファイルを閉じる
            objWriter.Close()
            fileOpn = False

            ' The Finally block runs before control reaches the label.
            GoTo err1

        Catch ex As Exception
            Throw New Exception("基FD022F4続13 " & ex.Message, ex)
        Finally
            If fileOpn = True Then
                '**ファイルを閉じる
                objWriter.Close()
            End If

            ' The FileInfo length is read only when the left part is true, so a missing file is
            ' never measured. A file that already held lines from earlier calls survives a call
            ' that writes none.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If drZ0ZIKx IsNot Nothing Then
                drZ0ZIKx.Dispose()
            End If

        End Try
err1:

        基FD022F4続13 = True

    End Function


    ''' <summary>
    ''' Reads H112I, H115I and H118I from 様式22HF42N and writes them in the same ten-field,
    ''' zero-padded layout as 基FD022F4続06, under the fixed prefix "2F826".
    ''' </summary>
    Public Function 基FD022F4続14(ByVal pPATH As String,
                                          ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim drZ0ZIKx As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim clmAry As String = ""

        '// 出力SQL編集 _U_
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H112I As tb1_H112I"
        SQL = SQL & ",tb1.H115I As tb1_H115I"
        SQL = SQL & ",tb1.H118I As tb1_H118I"
        SQL = SQL & " from 様式22HF42N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '// 処理終了
        基FD022F4続14 = False

        '//20231003_ファイル新規[S]
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Code page 932 is used here as in the other functions, so lines from different functions
        ' share one encoding in a shared file.
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        '//20231003_ファイル新規[E]

        Dim fileOpn As Boolean = True

        Try
            '//件数初期化
            OUTCNT = 0

            '//DB読取
            drZ0ZIKx = DBC.ExecuteSql2(SQL)

            '// データがある場合
            If drZ0ZIKx.HasRows Then
                Do Until drZ0ZIKx.Read = False

                    Dim 年度 As Date = drZ0ZIKx.Item("tb1_年度")
                    Dim w保険者番号 As String = ""
                    Dim 都道府県番号 As String = drZ0ZIKx.Item("tb1_都道府県番号")

                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & drZ0ZIKx.Item("tb1_保険者番号"))
                    w保険者番号 = If(w保険者番号 = "0", "", w保険者番号)
                    w保険者番号 = Val(CStr(If(w保険者番号 <> "", w保険者番号, drZ0ZIKx.Item("tb1_保険者番号")))).ToString("000")




                    clmAry = ""        '項目名
                    ' The prefix "2F826" is fixed, followed by the two-digit year, the two-digit
                    ' prefecture and the insurer code.
                    clmAry = clmAry & """" & "2F826" & 年度.ToString("yyyy").Substring(2, 2) & Val(drZ0ZIKx.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """" & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H112I") & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H115I") & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H118I")

                    '■データ書込み
                    objWriter.WriteLine(CNM_CUT(clmAry))
                    ' OUTCNT is a shared field that was reset at the start of this call, so it
                    ' holds only this function's lines.
                    OUTCNT += 1
                Loop
            End If

            '**ファイルを閉じる
            objWriter.Close()
            fileOpn = False

            GoTo err1

        Catch ex As Exception
            Throw New Exception("基FD022F4続14 " & ex.Message, ex)

        Finally
            If fileOpn = True Then
                '**ファイルを閉じる
                objWriter.Close()
            End If

            ' The empty-file rule is the same as in the functions above: the file is deleted only
            ' when no lines were written and the file has zero length.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed on both the normal path and the exception path.
            If drZ0ZIKx IsNot Nothing Then
                drZ0ZIKx.Dispose()
            End If

        End Try
err1:

        基FD022F4続14 = True

    End Function


    ''' <summary>
    ''' Uses the same layout as 基FD022F4続14, but reads H172I, H175I and H178I from 様式22HF43N, the
    ''' table that 基FD022F4続06 also reads, under the prefix "2F827".
    ''' </summary>
    Public Function 基FD022F4続15(ByVal pPATH As String,
                                   ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim drZ0ZIKx As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim clmAry As String = ""

        '// 出力SQL編集 _U_
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H172I As tb1_H172I"
        SQL = SQL & ",tb1.H175I As tb1_H175I"
        SQL = SQL & ",tb1.H178I As tb1_H178I"
        SQL = SQL & " from 様式22HF43N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '// 処理終了
        基FD022F4続15 = False

        '//20231003_ファイル新規[S]
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        '//20231003_ファイル新規[E]

        Dim fileOpn As Boolean = True

        Try
            '//件数初期化
            OUTCNT = 0

            '//DB読取
            drZ0ZIKx = DBC.ExecuteSql2(SQL)

            '// データがある場合
            If drZ0ZIKx.HasRows Then
                Do Until drZ0ZIKx.Read = False

                    Dim 年度 As Date = drZ0ZIKx.Item("tb1_年度")
                    Dim w保険者番号 As String = ""
                    Dim 都道府県番号 As String = drZ0ZIKx.Item("tb1_都道府県番号")

                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & drZ0ZIKx.Item("tb1_保険者番号"))
                    w保険者番号 = If(w保険者番号 = "0", "", w保険者番号)
                    w保険者番号 = Val(CStr(If(w保険者番号 <> "", w保険者番号, drZ0ZIKx.Item("tb1_保険者番号")))).ToString("000")


                    clmAry = ""        '項目名
                    ' The key is built as in the other functions, with "2F827" in front, for
                    ' example "2F8272313005" for 2023, prefecture 13 and insurer 5.
                    clmAry = clmAry & """" & "2F827" & 年度.ToString("yyyy").Substring(2, 2) & Val(drZ0ZIKx.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """" & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H172I") & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H175I") & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H178I")

                    '■データ書込み
                    objWriter.WriteLine(CNM_CUT(clmAry))
                    ' The counter is only incremented after a successful write, so a failure
                    ' mid-row leaves that row uncounted.
                    OUTCNT += 1
                Loop
            End If

            '**ファイルを閉じる
            objWriter.Close()
            fileOpn = False

            GoTo err1

        Catch ex As Exception
            Throw New Exception("基FD022F4続15 " & ex.Message, ex)

        Finally
            If fileOpn = True Then
                '**ファイルを閉じる
                objWriter.Close()
            End If

            ' A call that found no rows and created the file leaves it empty, and this test
            ' removes it.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If drZ0ZIKx IsNot Nothing Then
                drZ0ZIKx.Dispose()
            End If

        End Try
err1:

        基FD022F4続15 = True

    End Function


    ''' <summary>
    ''' Uses a twelve-field layout like 基FD022F4続13, reading H131I to H140I from 様式22HF42N under the
    ''' prefix "2F828".
    ''' </summary>
    Public Function 基FD022F4続16(ByVal pPATH As String,
                                          ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim drZ0ZIKx As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim clmAry As String = ""

        '// 出力SQL編集 _U_
        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H131I As tb1_H131I"
        SQL = SQL & ",tb1.H132I As tb1_H132I"
        SQL = SQL & ",tb1.H133I As tb1_H133I"
        SQL = SQL & ",tb1.H134I As tb1_H134I"
        SQL = SQL & ",tb1.H135I As tb1_H135I"
        SQL = SQL & ",tb1.H136I As tb1_H136I"
        SQL = SQL & ",tb1.H137I As tb1_H137I"
        SQL = SQL & ",tb1.H138I As tb1_H138I"
        SQL = SQL & ",tb1.H139I As tb1_H139I"
        SQL = SQL & ",tb1.H140I As tb1_H140I"
        SQL = SQL & " from 様式22HF42N As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL = SQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '// 処理終了
        基FD022F4続16 = False

        '//20231003_ファイル新規[S]
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objWriter As New System.IO.StreamWriter(pPATH, True, enc)
        '//20231003_ファイル新規[E]

        Dim fileOpn As Boolean = True

        Try
            '//件数初期化
            OUTCNT = 0

            '//DB読取
            drZ0ZIKx = DBC.ExecuteSql2(SQL)

            '// データがある場合
            If drZ0ZIKx.HasRows Then
                Do Until drZ0ZIKx.Read = False

                    Dim 年度 As Date = drZ0ZIKx.Item("tb1_年度")
                    Dim w保険者番号 As String = ""
                    Dim 都道府県番号 As String = drZ0ZIKx.Item("tb1_都道府県番号")

                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & drZ0ZIKx.Item("tb1_保険者番号"))
                    w保険者番号 = If(w保険者番号 = "0", "", w保険者番号)
                    w保険者番号 = Val(CStr(If(w保険者番号 <> "", w保険者番号, drZ0ZIKx.Item("tb1_保険者番号")))).ToString("000")


                    clmAry = ""        '項目名
                    ' The key is made of "2F828", the two-digit year, the two-digit prefecture and
                    ' the three-digit insurer code, in quotes.
                    clmAry = clmAry & """" & "2F828" & 年度.ToString("yyyy").Substring(2, 2) & Val(drZ0ZIKx.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """" & ","
                    clmAry = clmAry & 0 & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H131I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H132I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H133I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H134I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H135I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H136I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H137I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H138I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H139I") & ","
                    clmAry = clmAry & drZ0ZIKx.Item("tb1_H140I")

                    '■データ書込み
                    objWriter.WriteLine(CNM_CUT(clmAry))
                    ' Each written line adds one to OUTCNT, which feeds CHKCNT once the call ends.
                    OUTCNT += 1
                Loop
            End If

            '**ファイルを閉じる
            objWriter.Close()
            fileOpn = False

            GoTo err1

        Catch ex As Exception
            Throw New Exception("基FD022F4続16 " & ex.Message, ex)

        Finally
            If fileOpn = True Then
                '**ファイルを閉じる
                objWriter.Close()
            End If

            ' When the file is kept, CHKCNT receives this call's count, even after an exception
            ' that left some lines written.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If drZ0ZIKx IsNot Nothing Then
                drZ0ZIKx.Dispose()
            End If

        End Try
' Reached after a normal run, so the function returns True.
err1:

        基FD022F4続16 = True

    End Function

End Class
