' Writes fixed-layout CSV data rows for one year, prefecture and insurer from the 様式24 tables into
' a Shift_JIS text file, with one public method per record group. Each 基FD024F10x method builds a
' SELECT whose value columns are chosen by a two-digit index suffix and filtered through the two
' private literal helpers. It runs the query through DBC.ExecuteSql2, maps the insurer number
' through Refer, and appends one line per row after passing it through CNM_CUT. Rows are counted
' in the shared OUTCNT field and added to the shared CHKCNT total, so several calls can append to
' the same path in turn. A call that writes nothing removes the target file only when that file is
' still empty.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Odbc
Imports System.Text
Imports System.IO
Imports System.IO.Compression

Partial Public Class FPDCLASSck

    '文字列リテラルの生成
    Private Shared Function SQL文字列_170(ByVal p値 As String) As String
        ' Wraps the value in single quotes and doubles any embedded quote so the value stays one
        ' string literal; Nothing becomes an empty literal. For example, AB'C becomes 'AB''C'.
        Return "'" & If(p値, "").Replace("'", "''") & "'"
    End Function

    '数値リテラルの生成
    Private Shared Function SQL数値_170(ByVal p値 As String) As String
        ' Parses the text as a 64-bit integer under the invariant culture, allowing surrounding
        ' white space and a leading sign, and returns its canonical digits, so only a number can
        ' reach the SQL text; " 012" becomes "12". Non-integer text throws FormatException, values
        ' beyond the Long range throw OverflowException, and Nothing throws ArgumentNullException.
        Return Long.Parse(p値, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#Region "CSV出力処理"

    'CSV出力処理
    Public Function 基FD024F101(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so that Finally disposes a reader only when the query actually ran.
        Dim DR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim wrtline As String = ""
        ' Tracks whether the writer still needs closing. It is cleared after the normal Close, so
        ' Finally closes the writer only on the failure path.
        Dim FileOpen As Boolean = False


        'SQL文の設定（テーブルからデータを抽出）
        SQLtxt = "select "

        '年度
        SQLtxt &= " tb1.年度 As tb1_年度"
        '都道府県
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        '保険者番号
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        ' The two-digit index selects which physical column set is read; for example, pINDX 3
        ' reads H01003. The alias drops the suffix, so the row-reading code below uses the same
        ' names for every index.
        SQLtxt &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQLtxt &= ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        SQLtxt &= ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        SQLtxt &= ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        SQLtxt &= ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        SQLtxt &= ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        SQLtxt &= ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        SQLtxt &= ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        SQLtxt &= ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        SQLtxt &= ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        SQLtxt &= ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        SQLtxt &= ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"

        SQLtxt &= " from 様式24HF01 As tb1 "

        '固定抽出項目
        SQLtxt &= "  where tb1.年度=" & SQL文字列_170(pﾈﾝﾄﾞ)
        ' SQL数値_170 throws on non-integer text before the file is opened, so bad prefecture or insurer
        ' input creates no file and never reaches the Finally cleanup.
        SQLtxt &= "   and   tb1.都道府県番号=" & SQL数値_170(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt &= "   and   tb1.保険者番号=" & SQL数値_170(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' Unqualified column names are unambiguous here because only one table is queried.
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        'テキストファイルへの接続
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Opening in append mode lets several calls add lines to one file, and code page 932 is
        ' Shift_JIS. The writer is created before Try, so a failure to open it propagates without
        ' the method-name prefix and skips the Finally cleanup.
        Dim sw As New StreamWriter(pPATH, True, enc)
        FileOpen = True

        '----------------------------------------------
        'データファイル書き込み処理（テキストファイル書き込み処理）
        '----------------------------------------------
        Try

            'ヘッダーは不要

            'データ行書き込み

            'カウンタクリア(出力対象データの件数カウント)
            OUTCNT = 0

            'SQL実行
            DR = DBC.ExecuteSql2(SQLtxt)


            'CSVファイルへの書き込み
            If DR.HasRows Then

                ' The WHERE clause fixes year, prefecture and insurer, so every returned row
                ' carries the same key values.
                Do While DR.Read

                    'データ行１行作成
                    Dim A年度 As Date = DR("tb1_年度")
                    ' The year column is read into a Date just above and into strings here through
                    ' the implicit conversions that Option Strict Off allows. A value that will
                    ' not convert throws, and Catch then rewraps the error.
                    Dim A年度文字 As String = DR("tb1_年度")
                    Dim A都道府県 As String = DR("tb1_都道府県番号")

                    '保険者マスタから新保険者番号を取得
                    Dim new_f As String
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer. A result of "0" is treated
                    ' like an empty result, so the row's own insurer number is used instead.
                    new_f = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If new_f = "0" Then
                        new_f = ""
                    End If
                    ' Val takes the leading number and ToString("000") pads it to three digits, so
                    ' 7 becomes 007. Values above 999 keep all their digits and widen the key
                    ' field.
                    Dim A保険者番号 As String = Val(CStr(If(new_f <> "", new_f, DR("tb1_保険者番号")))).ToString("000")


                    Dim p行サ As String = p行.ToString("00")

                    wrtline = ""
                    ' The quoted key is "4F1", the two-digit row number, the last two digits of
                    ' the year, the two-digit prefecture and the three-digit insurer. With row 5,
                    ' year 2023, prefecture 13 and insurer 7, the key is "4F1052313007".
                    wrtline &= """4F1" & p行サ & A年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & A保険者番号 & """"
                    ' Only the first value column is written inside double quotes; the remaining
                    ' values are written as bare text.
                    wrtline &= ",""" & DR("tb1_H010") & """"
                    wrtline &= "," & DR("tb1_H011")
                    wrtline &= "," & DR("tb1_H012")
                    wrtline &= "," & DR("tb1_H013")
                    wrtline &= "," & DR("tb1_H014")
                    wrtline &= "," & DR("tb1_H015")
                    wrtline &= "," & DR("tb1_H016")
                    wrtline &= "," & DR("tb1_H017")
                    wrtline &= "," & DR("tb1_H018")
                    wrtline &= "," & DR("tb1_H019")
                    wrtline &= "," & DR("tb1_H020")
                    wrtline &= "," & DR("tb1_H022")

                    sw.WriteLine(CNM_CUT(wrtline))

                    ' OUTCNT counts only this call's lines because it is reset at the start of
                    ' Try. Finally uses it to choose between deleting the file and adding to
                    ' CHKCNT.
                    OUTCNT = OUTCNT + 1

                Loop

            End If

            ' Closing here flushes the buffered lines, so the file length that Finally checks
            ' reflects what was written.
            sw.Close()

            FileOpen = False

        Catch ex As Exception
            ' Rewraps any failure with the method name in front of the message and keeps the
            ' original error as InnerException.
            Throw New Exception("基FD024F101 " & ex.Message, ex)
        Finally

            ' FileOpen is still True here only when the Try block threw before reaching its own
            ' Close.
            If FileOpen Then sw.Close()

            ' A call that writes no rows deletes the file at pPATH only while it is still empty, so
            ' lines earlier calls appended to it are kept. This also runs while an exception is
            ' being rethrown, so a failure before the first row removes an empty file, while a
            ' failure after some rows still adds the partial count to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT

            End If

            ' The reader is disposed last, after the file decision has been made.
            If DR IsNot Nothing Then DR.Dispose()

        End Try

        ' Reaching this line always yields True, so failures are reported only as exceptions.
        Return True

    End Function

    'CSV出力処理
    Public Function 基FD024F102(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim wrtline As String = ""
        Dim FileOpen As Boolean = False


        'SQL文の設定（テーブルからデータを抽出）
        SQLtxt = "select "

        '年度
        SQLtxt &= " tb1.年度 As tb1_年度"
        '都道府県
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        '保険者番号
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Uses the same index-suffix scheme as 基FD024F101, but the columns are drawn from two
        ' tables.
        SQLtxt &= ",tb1.H023" & pINDX.ToString("00") & " As tb1_H023"
        SQLtxt &= ",tb1.H024" & pINDX.ToString("00") & " As tb1_H024"
        SQLtxt &= ",tb1.H025" & pINDX.ToString("00") & " As tb1_H025"
        SQLtxt &= ",tb1.H026" & pINDX.ToString("00") & " As tb1_H026"
        SQLtxt &= ",tb2.H037" & pINDX.ToString("00") & " As tb2_H037"
        SQLtxt &= ",tb2.H038" & pINDX.ToString("00") & " As tb2_H038"
        SQLtxt &= ",tb2.H039" & pINDX.ToString("00") & " As tb2_H039"
        SQLtxt &= ",tb2.H040" & pINDX.ToString("00") & " As tb2_H040"

        SQLtxt &= " from 様式24HF012 As tb1 "
        ' The inner join pairs rows on all three key columns, so an insurer that is missing from
        ' 様式24HF013 produces no line.
        SQLtxt &= " inner join 様式24HF013 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"

        '固定抽出項目
        SQLtxt &= "  where tb1.年度=" & SQL文字列_170(pﾈﾝﾄﾞ)
        SQLtxt &= "   and   tb1.都道府県番号=" & SQL数値_170(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt &= "   and   tb1.保険者番号=" & SQL数値_170(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The columns are qualified with tb1 because both joined tables share these column names,
        ' and unqualified names would be ambiguous.
        SQLtxt &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        'テキストファイルへの接続
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        FileOpen = True

        '----------------------------------------------
        'データファイル書き込み処理（テキストファイル書き込み処理）
        '----------------------------------------------
        Try

            'ヘッダーは不要

            'データ行書き込み

            'カウンタクリア(出力対象データの件数カウント)
            OUTCNT = 0

            'SQL実行
            DR = DBC.ExecuteSql2(SQLtxt)


            'CSVファイルへの書き込み
            If DR.HasRows Then

                Do While DR.Read

                    'データ行１行作成
                    Dim A年度 As Date = DR("tb1_年度")
                    Dim A年度文字 As String = DR("tb1_年度")
                    Dim A都道府県 As String = DR("tb1_都道府県番号")

                    '保険者マスタから新保険者番号を取得
                    Dim new_f As String
                    new_f = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If new_f = "0" Then
                        new_f = ""
                    End If
                    ' Uses the same insurer mapping as the other methods: a "0" or empty result
                    ' from Refer falls back to the row's own number, padded to three digits.
                    Dim A保険者番号 As String = Val(CStr(If(new_f <> "", new_f, DR("tb1_保険者番号")))).ToString("000")


                    Dim p行サ As String = p行.ToString("00")

                    wrtline = ""
                    wrtline &= """4F1" & p行サ & A年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & A保険者番号 & """"
                    ' Three fixed zeros come after the key and before the eight table values.
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & DR("tb1_H023")
                    wrtline &= "," & DR("tb1_H024")
                    wrtline &= "," & DR("tb1_H025")
                    wrtline &= "," & DR("tb1_H026")
                    wrtline &= "," & DR("tb2_H037")
                    wrtline &= "," & DR("tb2_H038")
                    wrtline &= "," & DR("tb2_H039")
                    wrtline &= "," & DR("tb2_H040")

                    sw.WriteLine(CNM_CUT(wrtline))

                    OUTCNT = OUTCNT + 1

                Loop

            End If

            sw.Close()

            FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD024F102 " & ex.Message, ex)
        Finally

            If FileOpen Then sw.Close()

            ' Uses the same rule as 基FD024F101: a file that is still empty is deleted; otherwise
            ' this call's count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT

            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        ' This method also returns True whenever it finishes without throwing.
        Return True

    End Function

    'CSV出力処理
    Public Function 基FD024F103(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim wrtline As String = ""
        Dim FileOpen As Boolean = False


        'SQL文の設定（テーブルからデータを抽出）
        SQLtxt = "select "

        '年度
        SQLtxt &= " tb1.年度 As tb1_年度"
        '都道府県
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        '保険者番号
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQLtxt &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQLtxt &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQLtxt &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"

        ' Reads a single table, so no join can drop rows here.
        SQLtxt &= " from 様式24HF013 As tb1 "

        '固定抽出項目
        SQLtxt &= "  where tb1.年度=" & SQL文字列_170(pﾈﾝﾄﾞ)
        SQLtxt &= "   and   tb1.都道府県番号=" & SQL数値_170(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt &= "   and   tb1.保険者番号=" & SQL数値_170(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' Unqualified names are unambiguous here because 様式24HF013 is the only table queried.
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        'テキストファイルへの接続
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        FileOpen = True

        '----------------------------------------------
        'データファイル書き込み処理（テキストファイル書き込み処理）
        '----------------------------------------------
        Try

            'ヘッダーは不要

            'データ行書き込み

            'カウンタクリア(出力対象データの件数カウント)
            OUTCNT = 0

            'SQL実行
            DR = DBC.ExecuteSql2(SQLtxt)


            'CSVファイルへの書き込み
            If DR.HasRows Then

                Do While DR.Read

                    'データ行１行作成
                    Dim A年度 As Date = DR("tb1_年度")
                    Dim A年度文字 As String = DR("tb1_年度")
                    Dim A都道府県 As String = DR("tb1_都道府県番号")

                    '保険者マスタから新保険者番号を取得
                    Dim new_f As String
                    ' If this lookup throws, the rows already written stay in the file, and their
                    ' count still reaches CHKCNT through Finally.
                    new_f = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If new_f = "0" Then
                        new_f = ""
                    End If
                    Dim A保険者番号 As String = Val(CStr(If(new_f <> "", new_f, DR("tb1_保険者番号")))).ToString("000")


                    Dim p行サ As String = p行.ToString("00")

                    wrtline = ""
                    wrtline &= """4F1" & p行サ & A年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & A保険者番号 & """"
                    ' Three fixed zeros come after the key and before the four table values.
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & DR("tb1_H093")
                    wrtline &= "," & DR("tb1_H094")
                    wrtline &= "," & DR("tb1_H095")
                    wrtline &= "," & DR("tb1_H096")

                    sw.WriteLine(CNM_CUT(wrtline))

                    OUTCNT = OUTCNT + 1

                Loop

            End If

            sw.Close()

            FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD024F103 " & ex.Message, ex)
        Finally

            If FileOpen Then sw.Close()

            ' On a failure before the first row, OUTCNT is still 0, so an empty file is removed
            ' even while the exception propagates.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT

            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        Return True

    End Function

    'CSV出力処理
    Public Function 基FD024F104(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim wrtline As String = ""
        Dim FileOpen As Boolean = False


        'SQL文の設定（テーブルからデータを抽出）
        SQLtxt = "select "

        '年度
        SQLtxt &= " tb1.年度 As tb1_年度"
        '都道府県
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        '保険者番号
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        SQLtxt &= ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        SQLtxt &= ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        SQLtxt &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SQLtxt &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SQLtxt &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SQLtxt &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SQLtxt &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SQLtxt &= ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"

        SQLtxt &= " from 様式24HF012 As tb1 "
        ' Joins 様式24HF01 to add H041 alongside the 様式24HF012 values. An insurer that is absent
        ' from either table produces no line.
        SQLtxt &= " inner join 様式24HF01 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"

        '固定抽出項目
        SQLtxt &= "  where tb1.年度=" & SQL文字列_170(pﾈﾝﾄﾞ)
        SQLtxt &= "   and   tb1.都道府県番号=" & SQL数値_170(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt &= "   and   tb1.保険者番号=" & SQL数値_170(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The columns are qualified with tb1 because both joined tables have columns with these
        ' names.
        SQLtxt &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        'テキストファイルへの接続
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        FileOpen = True

        '----------------------------------------------
        'データファイル書き込み処理（テキストファイル書き込み処理）
        '----------------------------------------------
        Try

            'ヘッダーは不要

            'データ行書き込み

            'カウンタクリア(出力対象データの件数カウント)
            OUTCNT = 0

            'SQL実行
            DR = DBC.ExecuteSql2(SQLtxt)


            'CSVファイルへの書き込み
            If DR.HasRows Then

                Do While DR.Read

                    'データ行１行作成
                    Dim A年度 As Date = DR("tb1_年度")
                    Dim A年度文字 As String = DR("tb1_年度")
                    Dim A都道府県 As String = DR("tb1_都道府県番号")

                    '保険者マスタから新保険者番号を取得
                    Dim new_f As String
                    new_f = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If new_f = "0" Then
                        new_f = ""
                    End If
                    Dim A保険者番号 As String = Val(CStr(If(new_f <> "", new_f, DR("tb1_保険者番号")))).ToString("000")


                    Dim p行サ As String = p行.ToString("00")

                    wrtline = ""
                    wrtline &= """4F1" & p行サ & A年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & A保険者番号 & """"
                    ' Three fixed zeros come after the key and before the nine table values, the
                    ' last of which comes from the joined table.
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & 0
                    wrtline &= "," & DR("tb1_H053")
                    wrtline &= "," & DR("tb1_H054")
                    wrtline &= "," & DR("tb1_H055")
                    wrtline &= "," & DR("tb1_H056")
                    wrtline &= "," & DR("tb1_H057")
                    wrtline &= "," & DR("tb1_H058")
                    wrtline &= "," & DR("tb1_H059")
                    wrtline &= "," & DR("tb1_H060")
                    wrtline &= "," & DR("tb2_H041")

                    sw.WriteLine(CNM_CUT(wrtline))

                    OUTCNT = OUTCNT + 1

                Loop

            End If

            sw.Close()

            FileOpen = False

        Catch ex As Exception
            Throw New Exception("基FD024F104 " & ex.Message, ex)
        Finally

            If FileOpen Then sw.Close()

            ' OUTCNT is reset at the start of every call, so this check covers only this method's
            ' own output, not lines appended earlier by other calls.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT

            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

        ' Returns True on every path that completes, including when no rows were written.
        Return True

    End Function

#End Region

End Class
