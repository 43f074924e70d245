Imports System.Math
Imports System.Globalization
Partial Public Class FPDCLASSck

    ''入力FD情報
    ''マスタ情報

    Private Shared Function 数値項目_3(ByVal value As Object) As String
        ' The value is turned into text with the invariant culture, so the number goes into the
        ' SQL unquoted and formatted the same whatever the machine's locale.
        Dim text As String = Convert.ToString(value, CultureInfo.InvariantCulture)
        Dim number As Decimal
        ' NumberStyles.Float lets through surrounding spaces, a sign, a decimal point and an
        ' exponent, but not thousands separators. Empty or non-numeric text throws FormatException
        ' carrying the text, which aborts the caller's whole loop.
        If text Is Nothing OrElse Not Decimal.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
            Throw New FormatException("数値ではありません: " & text)
        End If
        Return text
    End Function

    ''' <summary>
    ''' Writes each selected 2F4 input line back to one of three tables, chosen by the row number in
    ''' column 24. Row 25 goes to 様式22HF4, rows 26, 28 and 29 to 様式22HF42, and rows 27 and 30 to
    ''' 様式22HF43.
    ''' </summary>
    Public Function 基FD022F4入2() As Boolean
        基FD022F4入2 = False
        Try
            ' Nothing is the only case that returns False. Every other outcome returns True or
            ' throws.
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim sql As String = ""
            ' 入力WK is indexed (column, line), so GetLength(1) counts the lines.
            For j As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The first line with an empty column 0 ends the scan, so any lines after a blank
                ' one are never written.
                If 入力WK(0, j) Is Nothing OrElse 入力WK(0, j) = "" Then
                    Exit For
                End If

                Dim 年度 As String = 入力WK(21, j)
                ' Column 21 needs at least eight characters, or Substring throws. For example,
                ' "20190401" becomes "2019/04/01", the form the table's year is matched on.
                Dim strNendo As String = 年度.Substring(0, 4) + "/" + 年度.Substring(4, 2) + "/" + 年度.Substring(6, 2)
                Dim iTCD As String = 入力WK(22, j)
                Dim iHCD As String = 入力WK(23, j)


                ' And does not short-circuit, so the CONTL lookup runs for every non-blank line,
                ' even when the form or row does not match. CONTL is matched on the raw yyyymmdd
                ' value and the unchecked prefecture and insurer.
                If 入力WK(25, j) = "2F4" And (入力WK(24, j) = 25 Or 入力WK(24, j) = 26 Or 入力WK(24, j) = 27 Or 入力WK(24, j) = 28 Or 入力WK(24, j) = 29 Or 入力WK(24, j) = 30) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, j) & " AND TCD = " & 入力WK(22, j) & " AND HCD = " & 入力WK(23, j), 0) = 1 Then
                    Dim koumoku As String = ""
                    koumoku = ""

                    sql = ""
                    sql &= "UPDATE 様式22HF4"

                    sql &= "   SET "
                    ' Row 25 maps input columns 2 to 11 onto H091I to H100I in order.
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H091I = " & 数値項目_3(入力WK(2, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H092I = " & 数値項目_3(入力WK(3, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H093I = " & 数値項目_3(入力WK(4, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H094I = " & 数値項目_3(入力WK(5, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H095I = " & 数値項目_3(入力WK(6, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H096I = " & 数値項目_3(入力WK(7, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H097I = " & 数値項目_3(入力WK(8, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H098I = " & 数値項目_3(入力WK(9, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H099I = " & 数値項目_3(入力WK(10, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 25 Then
                        sql &= koumoku & "H100I = " & 数値項目_3(入力WK(11, j))
                        koumoku = ","
                    End If
                    ' 省令8条 is always appended, so this SET clause is never empty. It copies CONTL
                    ' 算定省令 for the same year, prefecture and insurer, with single quotes doubled.
                    sql &= koumoku & "省令8条 = '" & Convert.ToString(ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & iTCD & " AND HCD=" & iHCD, 0)).Replace("'", "''") & "'"
                    koumoku = ","

                    sql &= " WHERE "
                    sql &= "年度 = '" & strNendo.Replace("'", "''") & "'"
                    sql &= " AND 都道府県番号 = " & 数値項目_3(入力WK(22, j))
                    sql &= " AND 保険者番号 = " & 数値項目_3(入力WK(23, j))
                    If 入力WK(24, j) = 25 Then
                        ' The statement is built for every row from 25 to 30 but runs only for row
                        ' 25.
                        Dim ret As Integer = DBC.ExecuteSql5(sql)
                    End If

                    ' Resetting the separator makes the next SET list start without a leading
                    ' comma.
                    koumoku = ""

                    sql = ""
                    sql &= "UPDATE 様式22HF42"


                    sql &= "   SET "
                    ' Row 26 takes input columns 3, 6 and 9 into H112I, H115I and H118I. Row 28
                    ' maps columns 2 to 11 onto H131I to H140I, and row 29 takes columns 3, 6 and
                    ' 9 into H152I, H155I and H158I.
                    If 入力WK(24, j) = 26 Then
                        sql &= koumoku & "H112I = " & 数値項目_3(入力WK(3, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 26 Then
                        sql &= koumoku & "H115I = " & 数値項目_3(入力WK(6, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 26 Then
                        sql &= koumoku & "H118I = " & 数値項目_3(入力WK(9, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H131I = " & 数値項目_3(入力WK(2, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H132I = " & 数値項目_3(入力WK(3, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H133I = " & 数値項目_3(入力WK(4, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H134I = " & 数値項目_3(入力WK(5, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H135I = " & 数値項目_3(入力WK(6, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H136I = " & 数値項目_3(入力WK(7, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H137I = " & 数値項目_3(入力WK(8, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H138I = " & 数値項目_3(入力WK(9, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H139I = " & 数値項目_3(入力WK(10, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 28 Then
                        sql &= koumoku & "H140I = " & 数値項目_3(入力WK(11, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 29 Then
                        sql &= koumoku & "H152I = " & 数値項目_3(入力WK(3, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 29 Then
                        sql &= koumoku & "H155I = " & 数値項目_3(入力WK(6, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 29 Then
                        sql &= koumoku & "H158I = " & 数値項目_3(入力WK(9, j))
                        koumoku = ","
                    End If

                    sql &= " WHERE "
                    sql &= "年度 = '" & strNendo.Replace("'", "''") & "'"
                    sql &= " AND 都道府県番号 = " & 数値項目_3(入力WK(22, j))
                    sql &= " AND 保険者番号 = " & 数値項目_3(入力WK(23, j))
                    ' For rows 25, 27 and 30 no column was added, so the SET list is empty. This
                    ' guard keeps that statement from being sent.
                    If 入力WK(24, j) = 26 Or 入力WK(24, j) = 28 Or 入力WK(24, j) = 29 Then
                        Dim ret As Integer = DBC.ExecuteSql5(sql)
                    End If
                    koumoku = ""

                    sql = ""
                    ' The third table follows the same pattern: row 27 fills H172I, H175I and
                    ' H178I, and row 30 fills H192I, H195I and H198I, each from input columns 3, 6
                    ' and 9.
                    sql &= "UPDATE 様式22HF43"


                    sql &= "   SET "
                    If 入力WK(24, j) = 27 Then
                        sql &= koumoku & "H172I = " & 数値項目_3(入力WK(3, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 27 Then
                        sql &= koumoku & "H175I = " & 数値項目_3(入力WK(6, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 27 Then
                        sql &= koumoku & "H178I = " & 数値項目_3(入力WK(9, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 30 Then
                        sql &= koumoku & "H192I = " & 数値項目_3(入力WK(3, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 30 Then
                        sql &= koumoku & "H195I = " & 数値項目_3(入力WK(6, j))
                        koumoku = ","
                    End If
                    If 入力WK(24, j) = 30 Then
                        sql &= koumoku & "H198I = " & 数値項目_3(入力WK(9, j))
                        koumoku = ","
                    End If
                    sql &= " WHERE "
                    sql &= "年度 = '" & strNendo.Replace("'", "''") & "'"
                    sql &= " AND 都道府県番号 = " & 数値項目_3(入力WK(22, j))
                    sql &= " AND 保険者番号 = " & 数値項目_3(入力WK(23, j))
                    ' Only rows 27 and 30 put columns into this SET list, so only they run it.
                    If 入力WK(24, j) = 27 Or 入力WK(24, j) = 30 Then
                        Dim ret As Integer = DBC.ExecuteSql5(sql)
                    End If
                End If
            Next
        Catch ex As Exception
            ' The method name is prefixed to the message so the caller can tell which step failed,
            ' and the original exception is kept as InnerException.
            Throw New Exception("基FD022F4入2 " & ex.Message, ex)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Deletes the 様式22HF4 row for each CONTL line whose column 106 is 1 and column 23 is 0. CONTL
    ''' is indexed (column, line) and holds the yyyymmdd year in column 1, the prefecture in column
    ''' 2 and the insurer in column 3.
    ''' </summary>
    Public Function 基FD022F4削() As Boolean
        基FD022F4削 = False
        Try
            Dim sql As String = ""
            For j As Integer = 0 To CONTL.GetLength(1) - 1
                ' As with 入力WK, an empty column 0 marks the end of the used lines.
                If CONTL(0, j) = "" Then
                    Exit For
                End If
                If CONTL(106, j) = 1 And CONTL(23, j) = 0 Then
                    Dim 年度 As String = CONTL(1, j)
                    ' Date.Parse checks the eight digits form a real date, so "20190431" throws.
                    ' The result is then re-formatted as yyyy/MM/dd to match the stored year.
                    Dim strNendo As String = Date.Parse(年度.Substring(0, 4) + "/" + 年度.Substring(4, 2) + "/" + 年度.Substring(6, 2), CultureInfo.InvariantCulture).ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
                    sql = ""
                    sql &= "DELETE FROM 様式22HF4"
                    sql &= " WHERE "
                    sql &= "年度 = '" & strNendo & "'"
                    sql &= " AND 都道府県番号 = " & 数値項目_3(CONTL(2, j))
                    sql &= " AND 保険者番号 = " & 数値項目_3(CONTL(3, j))
                    ' A missing row is not treated as an error; the affected count is not checked.
                    Dim ret As Integer = DBC.ExecuteSql5(sql)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F4削 " & ex.Message, ex)
        End Try
    End Function
    '入力画面最上位の前処理はDeleteとInsertに特化（未入力の場合＝項目がクリアされる仕様）
    Public Function 基FD022F4前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        '前処理 入力データに 1: '本体情報を挿入
        基FD022F4前 = False
        ' Inserts a blank 様式22HF4 row for each CONTL line that is in the given prefecture, passes
        ' the Exist check against that year and prefecture, and has columns 106 and 23 both equal
        ' to 1. Because the row starts blank, items the user never entered end up cleared.
        Try
            Dim sql As String = ""
            'INSERT処理を行う行の抽出とINSERT分の実行

            For j As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, j) = "" Then
                    Exit For
                End If
                ' The prefecture argument goes through Val and is padded to two digits, so "1" is
                ' compared as "01"; CONTL column 2 has to hold that padded form to match. The year
                ' argument is placed into the Exist condition unescaped.
                If CONTL(2, j) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, j)), "様式22HF4", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, j)) And CONTL(106, j) = 1 And CONTL(23, j) = 1 Then

                    sql = ""
                    sql &= "Insert Into 様式22HF4"
                    sql &= "  ("
                    sql &= "年度"
                    sql &= ",都道府県番号"
                    sql &= ",保険者番号"
                    ' H01001 to H01009 and 省令8条 are listed in the same order as the ten empty
                    ' strings below.
                    sql &= ",H01001"
                    sql &= ",H01002"
                    sql &= ",H01003"
                    sql &= ",H01004"
                    sql &= ",H01005"
                    sql &= ",H01006"
                    sql &= ",H01007"
                    sql &= ",H01008"
                    sql &= ",H01009"
                    sql &= ",省令8条"
                    sql &= ") Values  ("
                    ' A blank year is stored as null. Otherwise the year is quoted with single
                    ' quotes doubled.
                    sql &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    sql &= "," & 数値項目_3(CONTL(2, j))
                    sql &= "," & 数値項目_3(CONTL(3, j))
                    ' Each of the ten '' literals gives one column an empty string, not null.
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ",''"
                    sql &= ")"

                    ' A failing insert throws and stops the loop, so later lines are not inserted.
                    Dim ret As Integer = DBC.ExecuteSql5(sql)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD022F4前 " & ex.Message, ex)
        End Try
        ' Reached only when every line was handled without an exception.
        Return True
    End Function
End Class
