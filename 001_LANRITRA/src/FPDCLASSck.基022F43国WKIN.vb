' Loads records from a comma-separated file into the class-level two-dimensional string array
' 様式22HF43WK, tags them with a division, and writes their figures into the 様式22HF43 or 様式22HF43N
' table. The array is indexed (slot, record): the first dimension holds slots 0 to 300, and each
' record takes one column, so repeated loads append columns after those already present.
' 基022F43国WKIN fills slots 1 and 2 and a fixed set of figure slots, and leaves slot 3 blank.
' 基022F43国WK_DIV writes a division into every blank slot 3, so calling it after each load tags
' only that load's records. 基022F43国入 then updates rows whose division is 1, and 基022F43続国入
' updates rows whose division is 2, each matching on year, prefecture number and insurer number.
Imports System.IO
Imports LANRITRA.COM.ClsComLibrary
Imports LANRITRA.COM.ClsComDB

Partial Public Class FPDCLASSck

    ' **************************************************************************************************
    ' 関数名    : 基022F43国WKIN
    '           : 様式22HF43国WK（CSV）インプット
    ' 機能      : 該当データを配列へ入力する
    ' 返り値    : True  : 該当データあり
    '           : False : 該当データなし
    ' 機能説明  :
    ' 備考      :
    ' **************************************************************************************************
    Public Function 基022F43国WKIN(ByVal gFILE As String) As Boolean
        基022F43国WKIN = False
        ' Declared outside the Try so that the Finally block can close the file on every exit
        ' path.
        Dim parser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            ' A missing file returns False before the array is touched, so columns from earlier
            ' loads stay as they are.
            If IO.File.Exists(gFILE) = False Then
                基022F43国WKIN = False
                Exit Function
            End If


            ' RCNT is the number of records read minus one. It stays at -1 for an empty file,
            ' which the shrink and the return value after the loop both test.
            Dim RCNT As Integer = -1
            ' WRECNT is the column that receives this load's first record, which equals the number
            ' of columns that existed before the call.
            Dim WRECNT As Integer = 0
            ' The file is decoded as code page 932 rather than with the parser's default encoding.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            parser = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            parser.TextFieldType = FileIO.FieldType.Delimited
            parser.SetDelimiters(",")

            ' ReDim Preserve can only resize the last dimension, which is why records are stored
            ' as columns rather than rows.
            If 様式22HF43WK Is Nothing Then

                ReDim 様式22HF43WK(300, 0)
                WRECNT = 0
            Else
                ' For example, with 3 existing columns (0 to 2) the array grows to 4 columns and
                ' WRECNT becomes 3, so the first new record lands in column 3 and nothing already
                ' loaded is overwritten.
                ReDim Preserve 様式22HF43WK(300, 様式22HF43WK.GetLength(1))    ' 2次元目の拡張

                WRECNT = 様式22HF43WK.GetLength(1) - 1
            End If

            Do While parser.EndOfData = False

                Dim DataT As String() = parser.ReadFields()

                ' データ has 501 elements but only 0 to 499 are filled. Fields past index 499 are
                ' dropped, and missing trailing fields become "", so a short line still yields ""
                ' at the fixed indices read below.
                Dim データ(500) As String

                For i As Integer = 0 To 499

                    ' Commas, apostrophes and semicolons are removed from every field before it is
                    ' stored.
                    If i <= DataT.Length - 1 Then
                        データ(i) = DataT(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        データ(i) = ""
                    End If


                Next

                RCNT = RCNT + 1

                ' The first record reuses the column reserved before the loop, and each later
                ' record adds one column. Continuing the example, the second record makes RCNT 1,
                ' grows the array to 5 columns and goes into column 4.
                If RCNT > 0 Then
                    ReDim Preserve 様式22HF43WK(300, 様式22HF43WK.GetLength(1))    ' 2次元目の拡張
                End If

                ' Every slot of the new column is set to "" first, so slot 0, slot 3 and the
                ' unmapped gaps hold empty strings rather than Nothing. Below, CSV fields 1 and 2
                ' go to slots 1 and 2, and fields from 17 to 166 go to slots 4-15, 28-39, 52-54
                ' and 58-60, with trailing spaces and any double quotes stripped.
                For VJ As Integer = 0 To 様式22HF43WK.GetLength(0) - 1
                    様式22HF43WK(VJ, RCNT + WRECNT) = ""
                Next
                様式22HF43WK(1, RCNT + WRECNT) = データ(1).TrimEnd.Replace("""", "") '都道府県番号
                様式22HF43WK(2, RCNT + WRECNT) = データ(2).TrimEnd.Replace("""", "") '保険者番号

                様式22HF43WK(4, RCNT + WRECNT) = データ(17).TrimEnd.Replace("""", "") '重篤な有害事象　2,000人以上の治験
                様式22HF43WK(8, RCNT + WRECNT) = データ(18).TrimEnd.Replace("""", "") '重篤な有害事象　2,000人未満の治験
                様式22HF43WK(12, RCNT + WRECNT) = データ(19).TrimEnd.Replace("""", "") '重篤な有害事象　使用成績調査

                様式22HF43WK(28, RCNT + WRECNT) = データ(33).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人以上の治験
                様式22HF43WK(32, RCNT + WRECNT) = データ(34).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人未満の治験
                様式22HF43WK(36, RCNT + WRECNT) = データ(35).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　使用成績調査

                様式22HF43WK(5, RCNT + WRECNT) = データ(50).TrimEnd.Replace("""", "")  '重篤な有害事象　2,000人以上の治験　年齢不明
                様式22HF43WK(9, RCNT + WRECNT) = データ(51).TrimEnd.Replace("""", "")  '重篤な有害事象　2,000人未満の治験　年齢不明
                様式22HF43WK(13, RCNT + WRECNT) = データ(52).TrimEnd.Replace("""", "")  '重篤な有害事象　使用成績調査　年齢不明

                様式22HF43WK(29, RCNT + WRECNT) = データ(66).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人以上の治験　年齢不明
                様式22HF43WK(33, RCNT + WRECNT) = データ(67).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人未満の治験　年齢不明
                様式22HF43WK(37, RCNT + WRECNT) = データ(68).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　使用成績調査　年齢不明

                様式22HF43WK(6, RCNT + WRECNT) = データ(83).TrimEnd.Replace("""", "")  '重篤な有害事象　2,000人以上の治験　365日以内の死亡
                様式22HF43WK(10, RCNT + WRECNT) = データ(84).TrimEnd.Replace("""", "")  '重篤な有害事象　2,000人未満の治験　365日以内の死亡
                様式22HF43WK(14, RCNT + WRECNT) = データ(85).TrimEnd.Replace("""", "")  '重篤な有害事象　使用成績調査　365日以内の死亡

                様式22HF43WK(30, RCNT + WRECNT) = データ(99).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人以上の治験　365日以内の死亡
                様式22HF43WK(34, RCNT + WRECNT) = データ(100).TrimEnd.Replace("""", "") '処方・指示が不適切な事象　小　2,000人未満の治験　365日以内の死亡
                様式22HF43WK(38, RCNT + WRECNT) = データ(101).TrimEnd.Replace("""", "") '処方・指示が不適切な事象　小　使用成績調査　365日以内の死亡

                様式22HF43WK(7, RCNT + WRECNT) = データ(116).TrimEnd.Replace("""", "")  '重篤な有害事象　2,000人以上の治験　検討中
                様式22HF43WK(11, RCNT + WRECNT) = データ(117).TrimEnd.Replace("""", "")  '重篤な有害事象　2,000人未満の治験　検討中
                様式22HF43WK(15, RCNT + WRECNT) = データ(118).TrimEnd.Replace("""", "")  '重篤な有害事象　使用成績調査　検討中

                様式22HF43WK(31, RCNT + WRECNT) = データ(132).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人以上の治験　検討中
                様式22HF43WK(35, RCNT + WRECNT) = データ(133).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　2,000人未満の治験　検討中
                様式22HF43WK(39, RCNT + WRECNT) = データ(134).TrimEnd.Replace("""", "")  '処方・指示が不適切な事象　小　使用成績調査　検討中

                様式22HF43WK(52, RCNT + WRECNT) = データ(148).TrimEnd.Replace("""", "")  ' 重篤な有害事象　保険薬局　2000人以上の治験
                様式22HF43WK(53, RCNT + WRECNT) = データ(149).TrimEnd.Replace("""", "")  ' 重篤な有害事象　その他の関係者　2000人以上の治験
                様式22HF43WK(54, RCNT + WRECNT) = データ(150).TrimEnd.Replace("""", "")  ' 重篤な有害事象　合計　2000人以上の治験

                様式22HF43WK(58, RCNT + WRECNT) = データ(164).TrimEnd.Replace("""", "")  ' 処方・指示が不適切な事象　小　保険薬局　2000人以上の治験
                様式22HF43WK(59, RCNT + WRECNT) = データ(165).TrimEnd.Replace("""", "")  ' 処方・指示が不適切な事象　小　その他の関係者　2000人以上の治験
                様式22HF43WK(60, RCNT + WRECNT) = データ(166).TrimEnd.Replace("""", "")  ' 処方・指示が不適切な事象　小　合計　2000人以上の治験

            Loop

            ' For an empty file the column reserved before the loop is removed. An upper bound of
            ' WRECNT-1 leaves exactly the WRECNT columns that existed before the call.
            If RCNT < 0 Then ReDim Preserve 様式22HF43WK(300, WRECNT - 1)
            parser.Close()

            ' True only when at least one line was read. An empty file gives back the column added
            ' above.
            If RCNT >= 0 Then
                '該当
                基022F43国WKIN = True
            End If
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基022F43国WKIN " + ex.Message, ex)
        Finally
            ' Runs after an exception too, so the file handle is released even when reading fails.
            If parser IsNot Nothing Then parser.Close()
        End Try

    End Function

    ' **************************************************************************************************
    ' 関数名    : 基022F43国WK_DIV
    ' 機能      : 区分未設定の行に区分を設定する
    ' 返り値    :
    ' 機能説明  :
    ' 備考      :
    ' **************************************************************************************************
    Public Function 基022F43国WK_DIV(ByVal gDIV As String) As Boolean

        基022F43国WK_DIV = False

        Try

            ' Visits every column, including those from earlier loads, but overwrites only blank
            ' slot 3 values. Loading file A, tagging it "1", then loading file B and tagging it
            ' "2" leaves A's columns at 1 and B's columns at 2.
            For i As Integer = 0 To 様式22HF43WK.GetLength(1) - 1
                If 様式22HF43WK(3, i) = "" Then
                    様式22HF43WK(3, i) = gDIV
                End If
            Next

            基022F43国WK_DIV = True

        Catch ex As Exception
            ' Same wrapping pattern as the loader: method name in front, cause kept as the inner
            ' exception.
            Throw New Exception("基022F43国WK_DIV " + ex.Message, ex)
        End Try

    End Function

    ' **************************************************************************************************
    ' 関数名    : 基022F43国入
    ' 機能      : 様式22HF43入力
    ' 返り値    : True      : 作成成功
    '             False     : 作成失敗
    ' 機能説明  :
    ' 備考      :
    ' **************************************************************************************************
    Public Function 基022F43国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基022F43国入 = False

        Try

            ' Before any load there is nothing to write, so the method returns False without
            ' touching the database.
            If 様式22HF43WK Is Nothing Then Return False

            Dim SQL As String = ""

            For i As Integer = 0 To 様式22HF43WK.GetLength(1) - 1

                ' The loop ends at the first column whose slot 0 was never assigned or whose
                ' prefecture number is blank. Filled columns after such a column are not written.
                If 様式22HF43WK(0, i) Is Nothing Then Exit For
                If 様式22HF43WK(1, i) = "" Then Exit For

                Dim c_都道府県番号 As String = 様式22HF43WK(0, i)
                Dim c_COMMA As String

                ' The update runs only when ワーク参照2 returns 1 for a filter built from pﾈﾝﾄﾞ as an
                ' eight-digit yyyyMMdd string plus the prefecture and insurer numbers, and slot 3
                ' equals 1. VB's And does not short-circuit, so the lookup runs for every column
                ' whatever its division. pﾈﾝﾄﾞ must be parseable by DateTime.Parse, and slot 3 is
                ' compared as a number, so it expects the value set by 基022F43国WK_DIV.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF43WK(1, i)) & " AND HCD=" & Val(様式22HF43WK(2, i)), 0) = 1 And 様式22HF43WK(3, i) = 1 Then

                    c_COMMA = ""
                    c_COMMA = ""

                    ' SQL is rebuilt for each row. c_COMMA is empty for the first assignment and
                    ' "," afterwards, giving "SET H17201 = n,H17202 = n,...".
                    SQL = ""
                    SQL = SQL & "UPDATE 様式22HF43"
                    SQL = SQL & "   SET "
                    ' Val turns each slot into an unquoted number: Val("") is 0, so a blank CSV
                    ' field writes 0, and Val("12a") is 12.
                    SQL = SQL & c_COMMA & "H17201 = " & Val(様式22HF43WK(4, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17202 = " & Val(様式22HF43WK(5, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17203 = " & Val(様式22HF43WK(6, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17204 = " & Val(様式22HF43WK(7, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17501 = " & Val(様式22HF43WK(8, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17502 = " & Val(様式22HF43WK(9, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17503 = " & Val(様式22HF43WK(10, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17504 = " & Val(様式22HF43WK(11, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17801 = " & Val(様式22HF43WK(12, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17802 = " & Val(様式22HF43WK(13, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17803 = " & Val(様式22HF43WK(14, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17804 = " & Val(様式22HF43WK(15, i))
                    c_COMMA = ","
                    ' Slots 28 to 39 go to the H192, H195 and H198 columns, four per group.
                    SQL = SQL & c_COMMA & "H19201 = " & Val(様式22HF43WK(28, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19202 = " & Val(様式22HF43WK(29, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19203 = " & Val(様式22HF43WK(30, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19204 = " & Val(様式22HF43WK(31, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19501 = " & Val(様式22HF43WK(32, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19502 = " & Val(様式22HF43WK(33, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19503 = " & Val(様式22HF43WK(34, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19504 = " & Val(様式22HF43WK(35, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19801 = " & Val(様式22HF43WK(36, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19802 = " & Val(様式22HF43WK(37, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19803 = " & Val(様式22HF43WK(38, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19804 = " & Val(様式22HF43WK(39, i))

                    c_COMMA = ","
                    ' Slots 52-54 and 58-60 go to the columns ending in I.
                    SQL = SQL & c_COMMA & "H172I = " & Val(様式22HF43WK(52, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H175I = " & Val(様式22HF43WK(53, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H178I = " & Val(様式22HF43WK(54, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H192I = " & Val(様式22HF43WK(58, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H195I = " & Val(様式22HF43WK(59, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H198I = " & Val(様式22HF43WK(60, i))

                    c_COMMA = ","

                    ' The WHERE clause uses pﾈﾝﾄﾞ as given, with single quotes doubled, not the
                    ' yyyyMMdd form used in the lookup above.
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式22HF43WK(1, i))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式22HF43WK(2, i))
                    ' One UPDATE is issued per qualifying column; if no row matches year,
                    ' prefecture and insurer, that statement changes nothing.
                    Dim rtn As Integer = DBC.ExecuteSql5(SQL)

                End If

            Next

            ' Returns True once the loop ends, however many rows were actually updated.
            Return True

        Catch ex As Exception
            ' Any failure, including a pﾈﾝﾄﾞ that cannot be parsed, is rethrown with the method
            ' name in front.
            Throw New Exception("基022F43国入 " + ex.Message, ex)
        End Try

    End Function
    ' **************************************************************************************************
    ' 関数名    : 基022F43続国入
    ' 機能      : 様式22HF43N入力
    ' 返り値    : True      : 作成成功
    '             False     : 作成失敗
    ' 機能説明  :
    ' 備考      :
    ' **************************************************************************************************
    Public Function 基022F43続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基022F43続国入 = False

        Try

            ' Same guard as 基022F43国入: without loaded data, nothing is written.
            If 様式22HF43WK Is Nothing Then Return False

            Dim SQL As String = ""

            For i As Integer = 0 To 様式22HF43WK.GetLength(1) - 1

                ' Same stopping rule as 基022F43国入: the first column with an unassigned slot 0 or a
                ' blank prefecture number ends the loop.
                If 様式22HF43WK(0, i) Is Nothing Then Exit For
                If 様式22HF43WK(1, i) = "" Then Exit For

                Dim c_都道府県番号 As String = 様式22HF43WK(0, i)
                Dim c_COMMA As String

                ' Identical to the test in 基022F43国入 except that the division must be 2. When the
                ' slot-to-column mapping changes, both methods need the same change.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF43WK(1, i)) & " AND HCD=" & Val(様式22HF43WK(2, i)), 0) = 1 And 様式22HF43WK(3, i) = 2 Then

                    c_COMMA = ""
                    c_COMMA = ""

                    SQL = ""
                    ' Division 2 rows go to 様式22HF43N instead of 様式22HF43, with the same column
                    ' names.
                    SQL = SQL & "UPDATE 様式22HF43N"
                    SQL = SQL & "   SET "
                    SQL = SQL & c_COMMA & "H17201 = " & Val(様式22HF43WK(4, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17202 = " & Val(様式22HF43WK(5, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17203 = " & Val(様式22HF43WK(6, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17204 = " & Val(様式22HF43WK(7, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17501 = " & Val(様式22HF43WK(8, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17502 = " & Val(様式22HF43WK(9, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17503 = " & Val(様式22HF43WK(10, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17504 = " & Val(様式22HF43WK(11, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17801 = " & Val(様式22HF43WK(12, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17802 = " & Val(様式22HF43WK(13, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17803 = " & Val(様式22HF43WK(14, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H17804 = " & Val(様式22HF43WK(15, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19201 = " & Val(様式22HF43WK(28, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19202 = " & Val(様式22HF43WK(29, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19203 = " & Val(様式22HF43WK(30, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19204 = " & Val(様式22HF43WK(31, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19501 = " & Val(様式22HF43WK(32, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19502 = " & Val(様式22HF43WK(33, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19503 = " & Val(様式22HF43WK(34, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19504 = " & Val(様式22HF43WK(35, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19801 = " & Val(様式22HF43WK(36, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19802 = " & Val(様式22HF43WK(37, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19803 = " & Val(様式22HF43WK(38, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H19804 = " & Val(様式22HF43WK(39, i))

                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H172I = " & Val(様式22HF43WK(52, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H175I = " & Val(様式22HF43WK(53, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H178I = " & Val(様式22HF43WK(54, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H192I = " & Val(様式22HF43WK(58, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H195I = " & Val(様式22HF43WK(59, i))
                    c_COMMA = ","
                    SQL = SQL & c_COMMA & "H198I = " & Val(様式22HF43WK(60, i))

                    c_COMMA = ","

                    SQL = SQL & " WHERE "
                    ' The year is matched exactly as passed in, with quotes doubled, while
                    ' prefecture and insurer numbers go through Val as in the lookup.
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式22HF43WK(1, i))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式22HF43WK(2, i))
                    ' Executed once per column that passed the lookup and division test.
                    Dim rtn As Integer = DBC.ExecuteSql5(SQL)

                End If

            Next

            ' True is returned even when no column had division 2.
            Return True

        Catch ex As Exception
            ' The method name is prefixed to the message and the cause is kept as the inner
            ' exception.
            Throw New Exception("基022F43続国入 " + ex.Message, ex)
        End Try

    End Function

End Class
