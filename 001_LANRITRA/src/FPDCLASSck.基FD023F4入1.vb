Partial Public Class FPDCLASSck

    '================================================================================
    '【機能】実行後の更新
    '　在宅関連データに突合できるものか

    '【引数】
    '　 gINDX 医療保険,後期高齢者, 介護保険
    '      1      2            3
    '================================================================================
    Public Function 基FD023F4入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer) As Boolean
        Dim strSQL As String = ""
        Dim cEND As Boolean = False
        Dim WW_COMMA As String
        Dim WW_CNT As Integer

        基FD023F4入1 = cEND

        ' 入力ファイルが存在しない場合
        If 入力WK Is Nothing Then
            基FD023F4入1 = False
            ' Missing input is the only case that returns False. A completed pass returns True,
            ' and any failure inside the loop is rethrown.
            Exit Function
        End If

        Try

            ' 入力WK is indexed by field first and row second, so rows run along the second
            ' dimension. The loop stops at the first row whose field 0 is Nothing or empty, so
            ' rows after a blank one are never read.
            For I = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, I) Is Nothing OrElse 入力WK(0, I) = "" Then
                    Exit For
                End If

                ' 年度
                Dim WW_TDATE1 = 入力WK(21, I).Substring(0, 4) + "/" + 入力WK(21, I).Substring(4, 2) + "/" + 入力WK(21, I).Substring(6, 2)

                ' The date line above needs field 21 to hold at least eight characters of
                ' yyyymmdd: 20230401 becomes 2023/04/01, and a shorter value throws. A row is used
                ' only when field 25 is 3F4, field 24 matches gNO1 or gNO2, and the CONTL lookup
                ' on year, prefecture and insurer returns 1. VB's And does not short-circuit, so
                ' that lookup runs for every non-blank row, even one the first two tests already
                ' reject.
                If 入力WK(25, I) = "3F4" And (入力WK(24, I) = gNO1 Or
                   入力WK(24, I) = gNO2) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, I) &
                                               " AND TCD = " & 入力WK(22, I) &
                                               " AND HCD = " & 入力WK(23, I), 0) = 1 Then
                Else
                    Continue For
                End If

                ' Each statement is rebuilt for every row. WW_COMMA stays empty until the first
                ' column is added, so only later columns get a leading comma.
                WW_COMMA = ""
                strSQL = ""
                strSQL += "UPDATE 様式23HF04"
                strSQL += "   SET "

                If 入力WK(24, I) = gNO1 Then
                    ' Column names end in gINDX as two digits: gINDX 1 writes H01001 and H09101 to
                    ' H10001, and gINDX 3 writes H01003 and H09103 to H10003, so each call fills
                    ' only its own column set. Field 1 goes in as quoted text, and fields 2 to 11
                    ' go through SQL数値_155.
                    strSQL += WW_COMMA & "H010" & Val(gINDX).ToString("00") & " = '" & SQL文字列_155(入力WK(1, I)) & "'"
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H091" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(2, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H092" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(3, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H093" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(4, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H094" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(5, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H095" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(6, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H096" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(7, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H097" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(8, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H098" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(9, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H099" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(10, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO1 Then
                    strSQL += WW_COMMA & "H100" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(11, I))
                    WW_COMMA = ","
                End If

                ' The target row is keyed by the year as yyyy/mm/dd text, plus the prefecture and
                ' insurer number from fields 22 and 23. These are the same values the lookup above
                ' was given.
                strSQL += " WHERE "
                strSQL += "年度 = '" & SQL文字列_155(WW_TDATE1) & "'"
                strSQL += " AND 都道府県番号 = " & SQL数値_155(入力WK(22, I))
                strSQL += " AND 保険者番号 = " & SQL数値_155(入力WK(23, I))

                ' The statement is built for every accepted row but run only when field 24 equals
                ' gNO1. For a gNO2 row its SET list is empty and it is discarded.
                If 入力WK(24, I) = gNO1 Then
                    WW_CNT = DBC.ExecuteSql5(strSQL)
                End If

                ' The second statement updates 様式23HF042 under the same key from fields 2 to 11,
                ' only for rows whose field 24 equals gNO2. Field 1 is not written to this table.
                ' When gNO1 and gNO2 are equal, one row updates both tables.
                WW_COMMA = ""
                strSQL = ""
                strSQL += "UPDATE 様式23HF042"
                strSQL += "   SET "

                If 入力WK(24, I) = gNO2 Then
                    ' gINDX 2, for example, gives H13102 to H14002.
                    strSQL += WW_COMMA & "H131" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(2, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H132" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(3, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H133" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(4, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H134" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(5, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H135" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(6, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H136" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(7, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H137" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(8, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H138" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(9, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H139" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(10, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = gNO2 Then
                    strSQL += WW_COMMA & "H140" & Val(gINDX).ToString("00") & " = " & SQL数値_155(入力WK(11, I))
                    WW_COMMA = ","
                End If

                strSQL += " WHERE "
                strSQL += "年度 = '" & SQL文字列_155(WW_TDATE1) & "'"
                strSQL += " AND 都道府県番号 = " & SQL数値_155(入力WK(22, I))
                strSQL += " AND 保険者番号 = " & SQL数値_155(入力WK(23, I))

                If 入力WK(24, I) = gNO2 Then
                    WW_CNT = DBC.ExecuteSql5(strSQL)
                End If

            Next I
        Catch ex As Exception
            ' A bad date or number in any row ends the whole pass, and the method has no step that
            ' undoes updates already run for earlier rows. The message gets the method name in
            ' front, and the original is kept as the inner exception.
            Throw New Exception("基FD023F4入1 " + ex.Message, ex)
        End Try

        Return True
    End Function


    '================================================================================
    '【機能】実行後の更新_マスターが存在しない場合
    '　【MODE 1】
    '　　実施件数の入力が９又は10である。
    '================================================================================
    Public Function 基FD023F4入2() As Boolean

        Dim strSQL As String = ""
        Dim cEND As Boolean = False
        Dim WW_COMMA As String
        Dim WW_CNT As Integer

        基FD023F4入2 = cEND

        ' 入力ファイルが存在しない場合
        If 入力WK Is Nothing Then
            基FD023F4入2 = False
            ' As in 基FD023F4入1, missing input returns False and a completed pass returns True.
            Exit Function
        End If

        Try
            For I = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, I) Is Nothing OrElse 入力WK(0, I) = "" Then
                    Exit For
                End If

                ' 年度
                Dim WW_TDATE1 = 入力WK(21, I).Substring(0, 4) + "/" + 入力WK(21, I).Substring(4, 2) + "/" + 入力WK(21, I).Substring(6, 2)
                ' Fields 22 and 23 are kept because they also key the 算定省令 lookup below.
                Dim WW_BZHO_NO1 = 入力WK(22, I)
                Dim WW_HHKNSHA_NO1 = 入力WK(23, I)

                ' Here the accepted codes in field 24 are fixed at 9 and 10 instead of being
                ' passed in. The 3F4 and CONTL lookup tests are the same, and the lookup again
                ' runs for every non-blank row.
                If 入力WK(25, I) = "3F4" And (入力WK(24, I) = 9 Or
                   入力WK(24, I) = 10) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, I) & " AND TCD = " & 入力WK(22, I) & " AND HCD = " & 入力WK(23, I), 0) = 1 Then
                Else
                    Continue For
                End If

                WW_COMMA = ""
                strSQL = ""
                strSQL += "UPDATE 様式23HF04"
                strSQL += "   SET "

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H091I = " & SQL数値_155(入力WK(2, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H092I = " & SQL数値_155(入力WK(3, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H093I = " & SQL数値_155(入力WK(4, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H094I = " & SQL数値_155(入力WK(5, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H095I = " & SQL数値_155(入力WK(6, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H096I = " & SQL数値_155(入力WK(7, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H097I = " & SQL数値_155(入力WK(8, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H098I = " & SQL数値_155(入力WK(9, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H099I = " & SQL数値_155(入力WK(10, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 9 Then
                    strSQL += WW_COMMA & "H100I = " & SQL数値_155(入力WK(11, I))
                    WW_COMMA = ","
                End If

                ' 省令8条 is appended whatever the code, after any code-9 columns. It takes the 算定省令
                ' value of a second CONTL lookup on the same year, prefecture and insurer, written
                ' as quoted text. For a code-10 row WW_COMMA is still empty, so this is the only
                ' SET column, but that statement is not run.
                strSQL += WW_COMMA & "省令8条 = '" & SQL文字列_155(ワーク参照2("CONTL", "算定省令", "NENDO=" & 入力WK(21, I) & " AND TCD=" & WW_BZHO_NO1 & " AND HCD=" & WW_HHKNSHA_NO1, 0)) & "'"
                WW_COMMA = ","

                strSQL += " WHERE "
                strSQL += "年度 = '" & SQL文字列_155(WW_TDATE1) & "'"
                strSQL += " AND 都道府県番号 = " & SQL数値_155(入力WK(22, I))
                strSQL += " AND 保険者番号 = " & SQL数値_155(入力WK(23, I))

                If 入力WK(24, I) = 9 Then
                    WW_CNT = DBC.ExecuteSql5(strSQL)
                End If

                WW_COMMA = ""
                strSQL = ""
                strSQL += "UPDATE 様式23HF042"
                strSQL += "   SET "

                ' Code 10 writes H131I to H140I in 様式23HF042 from fields 2 to 11. 省令8条 is not set
                ' in this table.
                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H131I = " & SQL数値_155(入力WK(2, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H132I = " & SQL数値_155(入力WK(3, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H133I = " & SQL数値_155(入力WK(4, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H134I = " & SQL数値_155(入力WK(5, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H135I = " & SQL数値_155(入力WK(6, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H136I = " & SQL数値_155(入力WK(7, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H137I = " & SQL数値_155(入力WK(8, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H138I = " & SQL数値_155(入力WK(9, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H139I = " & SQL数値_155(入力WK(10, I))
                    WW_COMMA = ","
                End If

                If 入力WK(24, I) = 10 Then
                    strSQL += WW_COMMA & "H140I = " & SQL数値_155(入力WK(11, I))
                    WW_COMMA = ","
                End If

                strSQL += " WHERE "
                strSQL += "年度 = '" & SQL文字列_155(WW_TDATE1) & "'"
                strSQL += " AND 都道府県番号 = " & SQL数値_155(入力WK(22, I))
                strSQL += " AND 保険者番号 = " & SQL数値_155(入力WK(23, I))

                If 入力WK(24, I) = 10 Then
                    WW_CNT = DBC.ExecuteSql5(strSQL)
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD023F4入2 " + ex.Message, ex)
        End Try

        Return True
    End Function


    '================================================================================
    '【機能】実行前の削除
    '================================================================================
    Public Function 基FD023F4削() As Boolean
        Dim strSQL As String
        Dim WW_CNT As Integer

        Try

            strSQL = ""

            ' CONTL is also indexed field first and row second, and the loop ends at the first
            ' entry with an empty field 0.
            For I = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then
                    Exit For
                End If

                ' Only entries with field 106 equal to 1 and field 31 equal to 0 are cleared.
                ' 基FD023F4前 requires field 31 equal to 1, so no entry is handled by both methods.
                If CONTL(106, I) = 1 And
                   CONTL(31, I) = 0 Then
                Else
                    Continue For
                End If

                ' Field 1 must be yyyymmdd and a real date, or DateTime.Parse throws. Assigning
                ' the Date to a String uses VB's conversion, so the quoted year follows the
                ' current culture's short date format rather than being built as yyyy/mm/dd.
                Dim WW_TDATE1 As String = DateTime.Parse((CONTL(1, I).Substring(0, 4) + "/" + CONTL(1, I).Substring(4, 2) + "/" + CONTL(1, I).Substring(6, 2)))
                strSQL = ""
                strSQL += "DELETE FROM 様式23HF04"
                strSQL += " WHERE "
                strSQL += "年度 = '" & WW_TDATE1 & "'"
                ' Prefecture and insurer number go in exactly as CONTL fields 2 and 3 hold them.
                ' Only 様式23HF04 is cleared here, and 様式23HF042 rows are left in place.
                strSQL += " AND 都道府県番号 = " & CONTL(2, I)
                strSQL += " AND 保険者番号 = " & CONTL(3, I)
                WW_CNT = DBC.ExecuteSql5(strSQL)

            Next I

            基FD023F4削 = True
        Catch ex As Exception
            Throw New Exception("基FD023F4削 " + ex.Message, ex)
        End Try

        Return True
    End Function

    '================================================================================
    '【機能】実行前の登録
    '　【MODE 1】
    '　　下記に該当するデータについて、初期（空白）を設定する
    '================================================================================
    Public Function 基FD023F4前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim strSQL As String
        Dim WW_CNT As Integer
        Try

            strSQL = ""
            ' An entry gets a blank row only when three things hold: its field 2 equals the
            ' prefecture argument formatted as two digits (1 becomes 01), Exist(2, …) is true for
            ' its insurer number in 様式23HF04 under the given year and prefecture, and fields 106
            ' and 31 are both 1. VB's And evaluates every operand, so Decimal.Parse runs on field
            ' 3 of each entry checked and throws on a non-numeric insurer number.
            For I = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then
                    Exit For
                End If

                ' 該当データ存在チェック
                If CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, I)), "様式23HF04", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "'" &
                                                                     " AND 都道府県番号 = " & CONTL(2, I)) And
                   CONTL(106, I) = 1 And
                   CONTL(31, I) = 1 Then
                Else
                    Continue For
                End If


                ' Only the key columns, the nine names H01001 to H01009 and 省令8条 are inserted.
                ' Every count column is left out of the insert.
                strSQL = ""
                strSQL += "Insert Into 様式23HF04"
                strSQL += "  ("
                strSQL += "年度"
                strSQL += ",都道府県番号"
                strSQL += ",保険者番号"

                strSQL += ",H01001"
                strSQL += ",H01002"
                strSQL += ",H01003"
                strSQL += ",H01004"
                strSQL += ",H01005"
                strSQL += ",H01006"
                strSQL += ",H01007"
                strSQL += ",H01008"
                strSQL += ",H01009"

                strSQL += ",省令8条"

                strSQL += ") Values  ("
                ' A year that is blank after trimming is stored as SQL null. Any other value is
                ' quoted as given.
                strSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                strSQL += "," & CONTL(2, I)
                strSQL += "," & CONTL(3, I)

                ' Nine empty strings fill H01001 to H01009 and the tenth fills 省令8条, in the same
                ' order as the column list.
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"
                strSQL += ",''"

                strSQL += ",''"
                strSQL += ")"

                WW_CNT = DBC.ExecuteSql5(strSQL)

            Next I

            基FD023F4前 = True
        Catch ex As Exception
            Throw New Exception("基FD023F4前 " + ex.Message, ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string. Each single quote is doubled so the
    ''' value stays inside its SQL literal: a'b becomes a''b.
    ''' </summary>
    Private Shared Function SQL文字列_155(ByVal v As Object) As String
        Return Convert.ToString(v).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Under the invariant culture, NumberStyles.Number accepts surrounding spaces, a sign, a
    ''' decimal point and thousands separators. The value is written back without separators: "
    ''' 1,234 " gives 1234, and 1.50 stays 1.50. Empty, Nothing or non-numeric text throws, which
    ''' ends the calling loop through its Catch.
    ''' </summary>
    Private Shared Function SQL数値_155(ByVal v As String) As String
        Return Decimal.Parse(v, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
