Option Explicit On
Option Compare Binary
Imports System.Data.Odbc
Imports System.IO
Partial Public Class FPDCLASSck

    '******************************************************************************
    '* 機能　: 基準ファイル（外来）の基情報を登録します。
    '*
    '* 引数　: pPATH   - ﾌｧｲﾙﾊﾟｽ
    '*
    '* 戻り値:            True   - 成功
    '*                    False  - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F201(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' The reader starts as Nothing so the Finally block can tell whether ExecuteSql2 ever
        ' returned one before disposing it.
        Dim objReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strDLM As String
        Dim strBUF As String = ""
        Dim btFlg As Boolean = False

        '-----------------------------------------------------------------------
        '   基データ取得
        '-----------------------------------------------------------------------
        strSQL = "select "
        ' The loop reads columns only by these tb1_ aliases, so a renamed alias must be renamed in
        ' the loop too.
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H001 As tb1_H001"


        ' Only 様式23HF02 is read, filtered to one year, prefecture and insurer, so the result
        ' normally holds the rows for a single key.
        strSQL += " from 様式23HF02 As tb1 "
        '-------------------------------------------------------
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' The prefecture and insurer number go into the statement as they stand, unquoted and
        ' without Val, so the caller must pass numeric text.
        strSQL += "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL += "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        '-------------------------------------------------------
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F201 = False
        ' Code page 932 is Shift-JIS, the same encoding the other writers in this class use.
        Dim objEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer opens in append mode (True), so 基FD023F201, 基FD023F202 and 基FD023F203 can add
        ' their lines to one file. It is opened before the Try, so an open failure is thrown
        ' unwrapped and the Finally block does not run.
        Dim objStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, objEncode)
        btFlg = True

        ' OUTCNT is reset inside the Try, so the delete-or-count decision in Finally reflects only
        ' this call.
        Try

            'カウンター初期化
            OUTCNT = 0

            ' HasRows guards the loop, and an empty result falls through to closing the file with
            ' OUTCNT still 0.
            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows() = True Then
                'データあり
                '-----------------------------------------------------------------------
                '   データ取得（外来）
                '-----------------------------------------------------------------------
                Do Until objReader.Read() = False

                    ' The year value is converted to a Date, so it must hold a date. Only the last
                    ' two digits of its four-digit year reach the key, e.g. 2019 gives
                    ' "2019".Substring(2, 2) = "19".
                    Dim dtym As Date = objReader("tb1_年度")
                    '２）年度
                    Dim strNendo As String = objReader("tb1_年度")

                    '０）都道府県番号
                    Dim tdfk As String = objReader("tb1_都道府県番号")

                    '１）保険者番号マスタ
                    Dim strHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    ' A former code of "0" counts as no former code, so the current insurer number
                    ' is used instead.
                    If strHCD = "0" Then
                        strHCD = ""
                    End If

                    '３）保険者番号
                    Dim strHknNo As String = Val(CStr(If(strHCD <> "", strHCD, objReader("tb1_保険者番号")))).ToString("000")

                    '◎基準ファイル２３（外来）
                    strBUF = ""
                    ' The quoted key joins the record label, the two-digit year, the prefecture
                    ' padded to two digits and the insurer padded to at least three. For example,
                    ' year 2019, prefecture 3 and insurer 7 give "3F2011903007".
                    strBUF = strBUF & """" & "3F201" & _
                                       dtym.ToString("yyyy").Substring(2, 2) & _
                                       Val(objReader("tb1_都道府県番号")).ToString("00") & strHknNo & """"

                    '----（県統一共通）----
                    strBUF = strBUF & "," & objReader("tb1_H001")

                    ' Each result row becomes one line, and the buffer passes through CNM_CUT
                    ' before it is written.
                    objStreamWriter.WriteLine(CNM_CUT(strBUF))
                    ' OUTCNT counts written lines and later decides whether the file is kept.
                    OUTCNT = OUTCNT + 1
                Loop
            Else
                'データなし
            End If
            ' Closing here flushes the appended lines before the Finally block checks the file
            ' length.
            objStreamWriter.Close()
            ' Clearing the flag stops the Finally block from closing the writer a second time on
            ' the normal path.
            btFlg = False

        Catch objException As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("基FD023F201 " & objException.Message, objException)
        Finally
            ' The flag is still True only when an exception hit before the normal close, so the
            ' writer is closed here on that path.
            If btFlg = True Then
                objStreamWriter.Close()
            End If
            'ファイル存在チェック
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '出力件数ゼロ件でファイルあり
                System.IO.File.Delete(pPATH)
            Else
                ' This branch also runs when OUTCNT is 0 but the appended file already holds lines
                ' from earlier calls. The file is then kept and adding 0 leaves CHKCNT unchanged.
                ' It is deleted only when it is empty.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed on both the success and the error path.
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try
        ' The earlier assignment of False is never the result: the method either reaches this True
        ' or throws.
        Return True

    End Function
    '******************************************************************************
    '* 機能　: 基準ファイル（外来）の金額を登録します。
    '*
    '* 引数　: pPATH   - ﾌｧｲﾙﾊﾟｽ
    '*
    '* 戻り値:            True   - 成功
    '*                    False  - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F202(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Same layout as 基FD023F201, but the columns read depend on pINDX.
        Dim objReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strDLM As String
        Dim strBUF As String = ""
        Dim btFlg As Boolean = False

        '-----------------------------------------------------------------------
        '   基データ取得
        '-----------------------------------------------------------------------
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX chooses the column set and each column is aliased to a fixed name. For example,
        ' pINDX 3 reads H01003 as tb1_H010 and H06003 as tb1_H060, so the loop needs no index.
        strSQL += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQL += ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        strSQL += ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        strSQL += ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        strSQL += ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        strSQL += ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        ' The source and filter are the same as in 基FD023F201, and the same numeric-text rule
        ' applies to the prefecture and insurer number.
        strSQL += " from 様式23HF02 As tb1 "
        '-------------------------------------------------------
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL += "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL += "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        '-------------------------------------------------------
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F202 = False
        Dim objEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode adds these lines after whatever 基FD023F201 or an earlier call of this method
        ' wrote to pPATH.
        Dim objStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, objEncode)
        btFlg = True

        Try

            'カウンター初期化
            OUTCNT = 0

            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows() = True Then
                'データあり
                '-----------------------------------------------------------------------
                '   データ取得（外来）
                '-----------------------------------------------------------------------
                Do Until objReader.Read() = False

                    ' As in 基FD023F201, only the two digits after the century reach the key.
                    Dim dtym As Date = objReader("tb1_年度")
                    '２）年度
                    Dim strNendo As String = objReader("tb1_年度")

                    '０）都道府県番号
                    Dim tdfk As String = objReader("tb1_都道府県番号")

                    '１）保険者番号マスタ
                    Dim strHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If strHCD = "0" Then
                        strHCD = ""
                    End If

                    '３）保険者番号
                    Dim strHknNo As String = Val(CStr(If(strHCD <> "", strHCD, objReader("tb1_保険者番号")))).ToString("000")

                    ' The record label comes from p行, not from pINDX, so the label and the column
                    ' set can differ. For example, p行 2 gives the label "3F202" whatever pINDX is.
                    Dim strINDX As String = p行.ToString("00")

                    '◎基準ファイル１（外来）
                    strBUF = ""
                    ' With p行 2, year 2019, prefecture 3 and insurer 12, the key is
                    ' "3F2021903012", in quotes.
                    strBUF = strBUF & """" & "3F2" & strINDX & _
                                       dtym.ToString("yyyy").Substring(2, 2) & _
                                       Val(objReader("tb1_都道府県番号")).ToString("00") & strHknNo & """"


                    '----（県統一共通）----
                    strBUF = strBUF & ",""" & objReader("tb1_H010") & """"
                    ' The text column H010 is always wrapped in quotes, even when empty. The five
                    ' numeric columns are written as the reader returns them, without Val.
                    strBUF = strBUF & "," & objReader("tb1_H056")
                    strBUF = strBUF & "," & objReader("tb1_H057")
                    strBUF = strBUF & "," & objReader("tb1_H058")
                    strBUF = strBUF & "," & objReader("tb1_H059")
                    strBUF = strBUF & "," & objReader("tb1_H060")

                    ' One line is written per result row, and OUTCNT counts it for the
                    ' keep-or-delete check.
                    objStreamWriter.WriteLine(CNM_CUT(strBUF))
                    OUTCNT = OUTCNT + 1
                Loop
            Else
                'データなし
            End If
            objStreamWriter.Close()
            btFlg = False

        Catch objException As Exception
            Throw New Exception("基FD023F202 " & objException.Message, objException)
        Finally
            ' This close runs only on the error path, because the normal path already cleared
            ' btFlg.
            If btFlg = True Then
                objStreamWriter.Close()
            End If
            'ファイル存在チェック
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '出力件数ゼロ件でファイルあり
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT builds up across calls. An appended file that was not empty is kept even
                ' when this call wrote nothing.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try
        ' Any failure has already been thrown wrapped, so reaching here always returns True.
        Return True

    End Function


    '******************************************************************************
    '* 機能　: 基準ファイル（外来）の口頭連絡を登録します。
    '*
    '* 引数　: pPATH   - ﾌｧｲﾙﾊﾟｽ
    '*
    '* 戻り値:            True   - 成功
    '*                    False  - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F203(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strDLM As String
        Dim strBUF As String = ""
        Dim btFlg As Boolean = False

        '-----------------------------------------------------------------------
        '   基データ取得
        '-----------------------------------------------------------------------
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"

        ' The five H056I to H060I columns have no index suffix, unlike the pINDX columns of
        ' 基FD023F202.
        strSQL += ",tb1.H056I As tb1_H056I"
        strSQL += ",tb1.H057I As tb1_H057I"
        strSQL += ",tb1.H058I As tb1_H058I"
        strSQL += ",tb1.H059I As tb1_H059I"
        strSQL += ",tb1.H060I As tb1_H060I"

        strSQL += " from 様式23HF02 As tb1 "
        '-------------------------------------------------------
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL += "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        strSQL += "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        '-------------------------------------------------------
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F203 = False
        Dim objEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' As with the other two writers, the file is appended to and opened outside the Try.
        Dim objStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, objEncode)
        btFlg = True

        Try

            'カウンター初期化
            OUTCNT = 0

            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows() = True Then
                'データあり
                '-----------------------------------------------------------------------
                '   データ取得（外来）
                '-----------------------------------------------------------------------
                Do Until objReader.Read() = False

                    ' Year, prefecture and insurer number form the key the same way as in the two
                    ' methods above.
                    Dim dtym As Date = objReader("tb1_年度")
                    '２）年度
                    Dim strNendo As String = objReader("tb1_年度")

                    '０）都道府県番号
                    Dim tdfk As String = objReader("tb1_都道府県番号")

                    '１）保険者番号マスタ
                    Dim strHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If strHCD = "0" Then
                        strHCD = ""
                    End If

                    '３）保険者番号
                    Dim strHknNo As String = Val(CStr(If(strHCD <> "", strHCD, objReader("tb1_保険者番号")))).ToString("000")

                    '◎基準ファイル４（外来）
                    strBUF = ""
                    ' The label written here is the fixed text "3F206". For example, year 2019,
                    ' prefecture 3 and insurer 7 give "3F2061903007".
                    strBUF = strBUF & """" & "3F206" & _
                                       dtym.ToString("yyyy").Substring(2, 2) & _
                                       Val(objReader("tb1_都道府県番号")).ToString("00") & strHknNo & """"
                    ' This method always writes 0 in the field after the key.
                    strBUF = strBUF & "," & 0  '削除：0 追加/更新：1


                    '----（県統一共通）----
                    strBUF = strBUF & "," & objReader("tb1_H056I")
                    strBUF = strBUF & "," & objReader("tb1_H057I")
                    strBUF = strBUF & "," & objReader("tb1_H058I")
                    strBUF = strBUF & "," & objReader("tb1_H059I")
                    strBUF = strBUF & "," & objReader("tb1_H060I")

                    ' The line has the quoted key, the 0 field and five numeric values, so seven
                    ' fields in all.
                    objStreamWriter.WriteLine(CNM_CUT(strBUF))
                    OUTCNT = OUTCNT + 1
                Loop
            Else
                'データなし
            End If
            ' The file is closed before Finally, so the length check there sees the flushed file.
            objStreamWriter.Close()
            btFlg = False

        Catch objException As Exception
            ' The failure is rethrown with the method name in front of the message.
            Throw New Exception("基FD023F203 " & objException.Message, objException)
        Finally
            If btFlg = True Then
                objStreamWriter.Close()
            End If
            'ファイル存在チェック
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                '出力件数ゼロ件でファイルあり
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try
        Return True

    End Function


    '******************************************************************************
    '* 機能　: 調査票ワークの状況確認情報を抽出データの口頭連絡にセットする。
    '*
    '* 引数　: なし
    '*
    '* 戻り値: True     - 成功
    '*         False    - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F2入1() As Boolean

        Dim bln As Boolean = False      '判定結果
        Dim strSQL As String = ""       'SQL文
        Dim strDLM As String = ""       'デリミタ
        Dim strSEL As String            '更新文

        ' Failures inside the loop, including a short year string or non-numeric key text, are
        ' rethrown wrapped with the method name.
        Try

            '入力ファイル内容がない場合はエラー
            If 入力WK Is Nothing Then
                ' Exit Function leaves the result at its default, so a missing 入力WK returns False
                ' rather than throwing.
                Exit Function
            End If

            '-----------------------------------------------------------------------
            '   該当の基情報に対して値移送
            '-----------------------------------------------------------------------
            strSEL = ""

            ' 入力WK is indexed (field, row), so GetLength(1) is the row count.
            For ix1 As Integer = 0 To 入力WK.GetLength(1) - 1

                'キー設定：年度、都道府県、保険者番号
                If 入力WK(0, ix1) Is Nothing OrElse 入力WK(0, ix1) = "" Then
                    ' The first row whose field 0 is Nothing or empty ends the scan, and later
                    ' rows are ignored.
                    Exit For
                End If

                '年度
                Dim strNendo As String = 入力WK(21, ix1)
                ' Field 21 must hold at least eight characters in yyyyMMdd form. For example,
                ' "20190401" becomes "2019/04/01", and a shorter string throws.
                Dim dtym As String = strNendo.Substring(0, 4) & "/" & strNendo.Substring(4, 2) & "/" & strNendo.Substring(6, 2)


                ' The three tests are joined with And, not AndAlso, so ワーク参照2 and 数値文字列_147 run
                ' for every row. A non-numeric key in any row throws even when its type is not
                ' "3F2".
                If 入力WK(25, ix1) = "3F2" And _
                   入力WK(24, ix1) = 1 And _
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 数値文字列_147(入力WK(21, ix1)) & " AND TCD = " & 数値文字列_147(入力WK(22, ix1)) & " AND HCD = " & 数値文字列_147(入力WK(23, ix1)), 0) = 1 Then

                    Dim strDLM2 As String = ""

                    ' The buffers are reset per row, so each matching row gets its own UPDATE
                    ' statement.
                    strDLM2 = ""
                    strSEL = ""
                    ' The row is updated in place, so the 様式23HF02 row for that key must already
                    ' exist for any change to happen.
                    strSEL = strSEL & "UPDATE 様式23HF02"
                    strSEL = strSEL & "   SET "
                    ' This is the same field-24 test as the outer If, so H001 is always set here.
                    If 入力WK(24, ix1) = 1 Then
                        ' The numeric text passes 数値文字列_147 first, so only parseable text reaches
                        ' the unquoted SET value.
                        strSEL = strSEL & strDLM2 & "H001 = " & 数値文字列_147(入力WK(1, ix1))
                        strDLM2 = ","
                    End If

                    strSEL = strSEL & " WHERE "
                    ' The year is matched as the quoted 'yyyy/MM/dd' text built above.
                    strSEL = strSEL & "年度 = '" & Replace(dtym, "'", "''") & "'"
                    strSEL = strSEL & " AND 都道府県番号 = " & 数値文字列_147(入力WK(22, ix1))
                    strSEL = strSEL & " AND 保険者番号 = " & 数値文字列_147(入力WK(23, ix1))

                    ' The UPDATE runs only when field 24 is 1. The affected-row count goes into
                    ' intCnt.
                    If 入力WK(24, ix1) = 1 Then
                        '対象データがある場合

                        Dim intCnt As Integer = DBC.ExecuteSql5(strSEL)

                    End If

                End If

            Next

        Catch objException As Exception
            Throw New Exception("基FD023F2入1 " & objException.Message, objException)
        End Try

        ' True is returned only after every row up to the first empty one has been processed.
        Return True

    End Function
    '******************************************************************************
    '* 機能　: 調査票ワークの状況確認情報を抽出データの口頭連絡にセットする。
    '*
    '* 引数　: なし
    '*
    '* 戻り値: True     - 成功
    '*         False    - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F2入2(gINDX As Integer, gNO1 As Integer) As Boolean

        Dim bln As Boolean = False      '判定結果
        Dim strSQL As String = ""       'SQL文
        Dim strDLM As String = ""       'デリミタ
        Dim strSEL As String            '更新文

        Try

            '入力ファイル内容がない場合はエラー
            If 入力WK Is Nothing Then
                Exit Function
            End If

            '-----------------------------------------------------------------------
            '   該当の基情報に対して値移送
            '-----------------------------------------------------------------------
            strSEL = ""

            ' Same scan as 基FD023F2入1, except that gNO1 picks which rows apply and gINDX picks the
            ' columns.
            For ix1 As Integer = 0 To 入力WK.GetLength(1) - 1

                'キー設定：年度、都道府県、保険者番号
                If 入力WK(0, ix1) Is Nothing OrElse 入力WK(0, ix1) = "" Then
                    Exit For
                End If

                '年度
                Dim strNendo As String = 入力WK(21, ix1)
                ' Field 21 needs the same eight-character yyyyMMdd form, e.g. "20190401" gives
                ' "2019/04/01".
                Dim dtym As String = strNendo.Substring(0, 4) & "/" & strNendo.Substring(4, 2) & "/" & strNendo.Substring(6, 2)


                ' Only rows of type "3F2" whose field 24 equals gNO1 and whose CONTL SEL value is
                ' 1 are updated.
                If 入力WK(25, ix1) = "3F2" And _
                   入力WK(24, ix1) = gNO1 And _
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 数値文字列_147(入力WK(21, ix1)) & " AND TCD = " & 数値文字列_147(入力WK(22, ix1)) & " AND HCD = " & 数値文字列_147(入力WK(23, ix1)), 0) = 1 Then

                    Dim strDLM2 As String = ""

                    strDLM2 = ""
                    strSEL = ""
                    strSEL = strSEL & "UPDATE 様式23HF02"
                    strSEL = strSEL & "   SET "
                    If 入力WK(24, ix1) = gNO1 Then
                        ' gINDX sets the column suffix, e.g. gINDX 2 writes H01002 and H05602 to
                        ' H06002. Field 1 is text, so it is quoted with quotes doubled. The rest
                        ' must be numeric.
                        strSEL = strSEL & strDLM2 & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, ix1), "'", "''") & "'"
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = gNO1 Then
                        ' Fields 2 to 6 of the row map in order to H056 through H060 for the
                        ' chosen index.
                        strSEL = strSEL & strDLM2 & "H056" & Val(gINDX).ToString("00") & " = " & 数値文字列_147(入力WK(2, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = gNO1 Then
                        strSEL = strSEL & strDLM2 & "H057" & Val(gINDX).ToString("00") & " = " & 数値文字列_147(入力WK(3, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = gNO1 Then
                        strSEL = strSEL & strDLM2 & "H058" & Val(gINDX).ToString("00") & " = " & 数値文字列_147(入力WK(4, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = gNO1 Then
                        strSEL = strSEL & strDLM2 & "H059" & Val(gINDX).ToString("00") & " = " & 数値文字列_147(入力WK(5, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = gNO1 Then
                        strSEL = strSEL & strDLM2 & "H060" & Val(gINDX).ToString("00") & " = " & 数値文字列_147(入力WK(6, ix1))
                        strDLM2 = ","
                    End If

                    strSEL = strSEL & " WHERE "
                    strSEL = strSEL & "年度 = '" & Replace(dtym, "'", "''") & "'"
                    strSEL = strSEL & " AND 都道府県番号 = " & 数値文字列_147(入力WK(22, ix1))
                    strSEL = strSEL & " AND 保険者番号 = " & 数値文字列_147(入力WK(23, ix1))

                    ' The UPDATE runs once per matching row. A key with no existing row changes
                    ' nothing.
                    If 入力WK(24, ix1) = gNO1 Then
                        '対象データがある場合

                        Dim intCnt As Integer = DBC.ExecuteSql5(strSEL)

                    End If

                End If

            Next

        Catch objException As Exception
            ' The exception is rethrown with this method's name in front of the message.
            Throw New Exception("基FD023F2入2 " & objException.Message, objException)
        End Try

        Return True

    End Function
    '******************************************************************************
    '* 機能　: 調査票ワークの状況確認情報を抽出データの口頭連絡にセットする。
    '*
    '* 引数　: なし
    '*
    '* 戻り値: True     - 成功
    '*         False    - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F2入3() As Boolean

        Dim bln As Boolean = False      '判定結果
        Dim strSQL As String = ""       'SQL文
        Dim strDLM As String = ""       'デリミタ
        Dim strSEL As String            '更新文

        Try

            '入力ファイル内容がない場合はエラー
            If 入力WK Is Nothing Then
                Exit Function
            End If

            '-----------------------------------------------------------------------
            '   該当の基情報に対して値移送
            '-----------------------------------------------------------------------
            strSEL = ""

            For ix1 As Integer = 0 To 入力WK.GetLength(1) - 1

                'キー設定：年度、都道府県、保険者番号
                If 入力WK(0, ix1) Is Nothing OrElse 入力WK(0, ix1) = "" Then
                    Exit For
                End If

                '年度
                Dim strNendo As String = 入力WK(21, ix1)
                Dim dtym As String = strNendo.Substring(0, 4) & "/" & strNendo.Substring(4, 2) & "/" & strNendo.Substring(6, 2)
                ' The raw prefecture and insurer text are kept for the second ワーク参照2 lookup below.
                Dim sitc As String = 入力WK(22, ix1)
                Dim sake As String = 入力WK(23, ix1)

                ' This method handles only rows whose field 24 is 6.
                If 入力WK(25, ix1) = "3F2" And _
                   入力WK(24, ix1) = 6 And _
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 数値文字列_147(入力WK(21, ix1)) & " AND TCD = " & 数値文字列_147(入力WK(22, ix1)) & " AND HCD = " & 数値文字列_147(入力WK(23, ix1)), 0) = 1 Then

                    Dim strDLM2 As String = ""

                    strDLM2 = ""
                    strSEL = ""
                    strSEL = strSEL & "UPDATE 様式23HF02"
                    strSEL = strSEL & "   SET "
                    If 入力WK(24, ix1) = 6 Then
                        ' Fields 2 to 6 go to the unsuffixed H056I to H060I columns read by
                        ' 基FD023F203.
                        strSEL = strSEL & strDLM2 & "H056I = " & 数値文字列_147(入力WK(2, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = 6 Then
                        strSEL = strSEL & strDLM2 & "H057I = " & 数値文字列_147(入力WK(3, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = 6 Then
                        strSEL = strSEL & strDLM2 & "H058I = " & 数値文字列_147(入力WK(4, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = 6 Then
                        strSEL = strSEL & strDLM2 & "H059I = " & 数値文字列_147(入力WK(5, ix1))
                        strDLM2 = ","
                    End If
                    If 入力WK(24, ix1) = 6 Then
                        strSEL = strSEL & strDLM2 & "H060I = " & 数値文字列_147(入力WK(6, ix1))
                        strDLM2 = ","
                    End If
                    ' 省令8条 is always set from CONTL's 算定省令 for the same key, with quotes doubled.
                    ' It comes last, so its comma comes from strDLM2 set above.
                    strSEL = strSEL & strDLM2 & "省令8条 = '" & Replace(ワーク参照2("CONTL", "算定省令", "NENDO=" & 数値文字列_147(strNendo) & " AND TCD=" & 数値文字列_147(sitc) & " AND HCD=" & 数値文字列_147(sake), 0), "'", "''") & "'"
                    strDLM2 = ","

                    ' The WHERE key is the same year, prefecture and insurer as the input row.
                    strSEL = strSEL & " WHERE "
                    strSEL = strSEL & "年度 = '" & Replace(dtym, "'", "''") & "'"
                    strSEL = strSEL & " AND 都道府県番号 = " & 数値文字列_147(入力WK(22, ix1))
                    strSEL = strSEL & " AND 保険者番号 = " & 数値文字列_147(入力WK(23, ix1))

                    If 入力WK(24, ix1) = 6 Then
                        '対象データがある場合

                        Dim intCnt As Integer = DBC.ExecuteSql5(strSEL)

                    End If

                End If

            Next

        Catch objException As Exception
            ' The method name is added in front of the message when the error is rethrown.
            Throw New Exception("基FD023F2入3 " & objException.Message, objException)
        End Try

        Return True

    End Function
    '******************************************************************************
    '* 機能　: 調査票ワークの状況確認情報の削除フラグを基情報にセットする。
    '*
    '* 引数　: なし
    '*
    '* 戻り値: True     - 成功
    '*         False    - 失敗
    '*
    '* 備考　:
    '******************************************************************************
    Public Function 基FD023F2削() As Boolean

        Dim bln As Boolean = False      '判定結果
        Dim strSQL As String = ""       'SQL文
        Dim strDLM As String = ""       'デリミタ
        Dim strSEL As String            '更新文

        Try

            '-----------------------------------------------------------------------
            '   該当の基情報に対して値移送
            '-----------------------------------------------------------------------
            strSEL = ""

            ' CONTL is also indexed (field, row). This method does not use 入力WK.
            For ix1 As Integer = 0 To CONTL.GetLength(1) - 1

                'キー設定：年度、都道府県、保険者番号
                If CONTL(0, ix1) = "" Then
                    ' The first row with an empty field 0 ends the scan.
                    Exit For
                End If

                ' A row is deleted only when field 106 is 1 and field 29 is 0.
                If CONTL(106, ix1) = 1 And CONTL(29, ix1) = 0 Then

                    '年度
                    Dim strNendo As String = CONTL(1, ix1)
                    '年度
                    Dim dtym As String = DateTime.Parse(strNendo.Substring(0, 4) & "/" & strNendo.Substring(4, 2) & "/" & strNendo.Substring(6, 2))

                    strSEL = ""
                    ' The whole 様式23HF02 row for the key is removed, so later writers find no row
                    ' and write no line for it.
                    strSEL = strSEL & "DELETE FROM 様式23HF02"
                    strSEL = strSEL & " WHERE "
                    ' dtym holds the parsed date turned back into text in the current culture's
                    ' default form, not the yyyy/MM/dd text used by the 入 methods.
                    strSEL = strSEL & "年度 = '" & dtym & "'"
                    ' The prefecture and insurer fields go into the statement as they stand,
                    ' without 数値文字列_147.
                    strSEL = strSEL & " AND 都道府県番号 = " & CONTL(2, ix1)
                    strSEL = strSEL & " AND 保険者番号 = " & CONTL(3, ix1)

                    '対象データがある場合
                    Dim intCnt As Integer = DBC.ExecuteSql5(strSEL)

                End If

            Next

            ' True is returned from inside the Try, so an exception is the only other way out.
            Return True

        Catch objException As Exception
            Throw New Exception("基FD023F2削 " & objException.Message, objException)
        End Try

    End Function

    '******************************************************************************
    '* 機能　: 数値項目をSQL文用の数値文字列に変換します。
    '******************************************************************************
    Private Function 数値文字列_147(pVAL As String) As String
        ' The parse only validates. Null or non-numeric text throws, while surrounding spaces, a
        ' sign, a decimal point and an exponent are accepted, e.g. " 1e3 " passes.
        Decimal.Parse(pVAL, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
        ' The trimmed original text is returned, not the parsed value, so " 12.50 " becomes
        ' "12.50".
        Return pVAL.Trim()
    End Function

End Class
