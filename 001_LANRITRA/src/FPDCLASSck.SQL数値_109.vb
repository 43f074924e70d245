Option Explicit On
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Reads v as a number in the current culture, accepting group separators, a sign, a decimal
    ''' point and an exponent. It writes the number back with invariant formatting so the SQL
    ''' literal uses "." as the decimal separator. For example, "1,234.50" becomes "1234.50" and
    ''' "1E3" becomes "1000". Input that is empty or not numeric throws.
    ''' </summary>
    Private Function SQL数値_109(ByVal v As String) As String
        Return Decimal.Parse(v, System.Globalization.NumberStyles.Number Or System.Globalization.NumberStyles.AllowExponent).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    '***********************************************************
    '*                                                         *
    '*　機能：683-1_様式22H(F1)         *
    '*                                                         *
    '*　返送：正常    ［True］                                *
    '*        失敗    ［False］                               *
    '*                                                         *
    '***********************************************************
    Public Function 基FD022F1入2() As Boolean

        ' For each row of 入力WK, the first index is the field and the second is the row. A row with
        ' code "2F1" and sub-code 25 to 30 has its numbers written into one of three tables,
        ' chosen by the sub-code: 25 goes to 様式22HF1, 26, 28 and 29 go to 様式22HF12, and 27 and 30
        ' go to 様式22HF13. All three UPDATE statements are built for every selected row, but only
        ' the one that belongs to the sub-code is executed.
        Dim wSQL As String = ""
        基FD022F1入2 = False

        Try
            ' This is the only path that returns False; any failure inside the loop is rethrown
            ' instead.
            If 入力WK Is Nothing Then Return False

            For hl As Integer = 0 To 入力WK.GetLength(1) - 1
                ' Processing stops at the first row whose field 0 is empty, which marks the end of
                ' the data.
                If 入力WK(0, hl) Is Nothing Then Exit For
                If 入力WK(0, hl) = "" Then Exit For

                Dim 西暦年 As String = 入力WK(21, hl)
                ' Field 21 is expected as yyyymmdd and becomes "yyyy/mm/dd" with quotes doubled.
                ' Fewer than eight characters makes Substring throw.
                Dim 年度 As String = String.Concat(西暦年.Substring(0, 4), "/", 西暦年.Substring(4, 2), "/", 西暦年.Substring(6, 2)).Replace("'", "''")

                Dim wThcd As String = 入力WK(22, hl)
                Dim wHocd As String = 入力WK(23, hl)

                ' The string fields are compared numerically with the integer codes, so "25"
                ' equals 25, and the CONTL SEL value "1" or "01" equals 1. VB's And does not
                ' short-circuit, so the CONTL lookup runs for every row, even when the code tests
                ' fail.
                If 入力WK(25, hl) = "2F1" And (入力WK(24, hl) = 25 Or 入力WK(24, hl) = 26 Or 入力WK(24, hl) = 27 Or 入力WK(24, hl) = 28 Or 入力WK(24, hl) = 29 Or 入力WK(24, hl) = 30) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, hl) & " AND " & "TCD = " & 入力WK(22, hl) & " AND " & "HCD = " & 入力WK(23, hl), 0) = 1 Then
                    Dim CMM As String = ""
                    ' CMM is empty before the first assignment and "," after it, so the SET list
                    ' never starts with a comma.
                    CMM = ""
                    wSQL = ""
                    wSQL += "UPDATE 様式22HF1"
                    wSQL += "   SET "
                    If 入力WK(24, hl) = 25 Then
                        ' For sub-code 25, input fields 2 to 11 map to H011I through H020I, and
                        ' field 12 maps to H022I.
                        wSQL += CMM & "H011I = " & SQL数値_109(入力WK(2, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H012I = " & SQL数値_109(入力WK(3, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H013I = " & SQL数値_109(入力WK(4, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H014I = " & SQL数値_109(入力WK(5, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H015I = " & SQL数値_109(入力WK(6, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H016I = " & SQL数値_109(入力WK(7, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H017I = " & SQL数値_109(入力WK(8, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H018I = " & SQL数値_109(入力WK(9, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H019I = " & SQL数値_109(入力WK(10, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H020I = " & SQL数値_109(入力WK(11, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 25 Then
                        wSQL += CMM & "H022I = " & SQL数値_109(入力WK(12, hl))
                        CMM = ","
                    End If
                    ' 省令8条 is appended for every selected row, whatever its sub-code, so the SET
                    ' list of this statement is never empty. The value is read from the CONTL
                    ' field 算定省令 for the same year and numbers. The pairs are trimmed when split,
                    ' so "NENDO=" matches the same way as the spaced form above.
                    wSQL += CMM & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 西暦年 & " AND " & "TCD=" & wThcd & " AND " & "HCD=" & wHocd, 0) & "'"
                    CMM = ","
                    wSQL += " WHERE "
                    wSQL += "年度 = '" & 年度 & "'"
                    ' The prefecture and insurer numbers pass through SQL数値_109, so "001" is
                    ' written as 1.
                    wSQL += " AND 都道府県番号 = " & SQL数値_109(入力WK(22, hl))
                    wSQL += " AND 保険者番号 = " & SQL数値_109(入力WK(23, hl))
                    ' An UPDATE changes only existing rows, so the matching 様式22HF1 row must
                    ' already exist. 基FD022F1前 is the method shown that inserts such rows.
                    If 入力WK(24, hl) = 25 Then
                        DBC.ExecuteSql5(wSQL)
                    End If

                    CMM = ""
                    wSQL = ""
                    wSQL += "UPDATE 様式22HF12"
                    wSQL += "   SET "
                    ' For sub-code 26, input fields 4 to 7 fill H023I through H026I. Sub-code 28
                    ' fills H053I through H060I from fields 4 to 11, and sub-code 29 fills H063I
                    ' through H066I from fields 4 to 7.
                    If 入力WK(24, hl) = 26 Then
                        wSQL += CMM & "H023I = " & SQL数値_109(入力WK(4, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 26 Then
                        wSQL += CMM & "H024I = " & SQL数値_109(入力WK(5, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 26 Then
                        wSQL += CMM & "H025I = " & SQL数値_109(入力WK(6, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 26 Then
                        wSQL += CMM & "H026I = " & SQL数値_109(入力WK(7, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H053I = " & SQL数値_109(入力WK(4, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H054I = " & SQL数値_109(入力WK(5, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H055I = " & SQL数値_109(入力WK(6, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H056I = " & SQL数値_109(入力WK(7, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H057I = " & SQL数値_109(入力WK(8, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H058I = " & SQL数値_109(入力WK(9, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H059I = " & SQL数値_109(入力WK(10, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 28 Then
                        wSQL += CMM & "H060I = " & SQL数値_109(入力WK(11, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 29 Then
                        wSQL += CMM & "H063I = " & SQL数値_109(入力WK(4, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 29 Then
                        wSQL += CMM & "H064I = " & SQL数値_109(入力WK(5, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 29 Then
                        wSQL += CMM & "H065I = " & SQL数値_109(入力WK(6, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 29 Then
                        wSQL += CMM & "H066I = " & SQL数値_109(入力WK(7, hl))
                        CMM = ","
                    End If
                    wSQL += " WHERE "
                    wSQL += "年度 = '" & 年度 & "'"
                    wSQL += " AND 都道府県番号 = " & SQL数値_109(入力WK(22, hl))
                    wSQL += " AND 保険者番号 = " & SQL数値_109(入力WK(23, hl))
                    ' For sub-codes 27 and 30 this statement has an empty SET list, which is why
                    ' execution is limited to 26, 28 and 29.
                    If 入力WK(24, hl) = 26 Or 入力WK(24, hl) = 28 Or 入力WK(24, hl) = 29 Then
                        DBC.ExecuteSql5(wSQL)
                    End If

                    CMM = ""
                    wSQL = ""
                    wSQL += "UPDATE 様式22HF13"
                    wSQL += "   SET "
                    ' Sub-code 27 fills H093I through H096I and sub-code 30 fills H113I through
                    ' H116I, both from input fields 4 to 7.
                    If 入力WK(24, hl) = 27 Then
                        wSQL += CMM & "H093I = " & SQL数値_109(入力WK(4, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 27 Then
                        wSQL += CMM & "H094I = " & SQL数値_109(入力WK(5, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 27 Then
                        wSQL += CMM & "H095I = " & SQL数値_109(入力WK(6, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 27 Then
                        wSQL += CMM & "H096I = " & SQL数値_109(入力WK(7, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 30 Then
                        wSQL += CMM & "H113I = " & SQL数値_109(入力WK(4, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 30 Then
                        wSQL += CMM & "H114I = " & SQL数値_109(入力WK(5, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 30 Then
                        wSQL += CMM & "H115I = " & SQL数値_109(入力WK(6, hl))
                        CMM = ","
                    End If
                    If 入力WK(24, hl) = 30 Then
                        wSQL += CMM & "H116I = " & SQL数値_109(入力WK(7, hl))
                        CMM = ","
                    End If
                    wSQL += " WHERE "
                    wSQL += "年度 = '" & 年度 & "'"
                    wSQL += " AND 都道府県番号 = " & SQL数値_109(入力WK(22, hl))
                    wSQL += " AND 保険者番号 = " & SQL数値_109(入力WK(23, hl))
                    If 入力WK(24, hl) = 27 Or 入力WK(24, hl) = 30 Then
                        DBC.ExecuteSql5(wSQL)
                    End If

                End If

            Next hl
        Catch ex As Exception
            Throw New System.Exception("基FD022F1入2 " & ex.Message, ex)
        End Try
        基FD022F1入2 = True
    End Function
    '***********************************************************
    '*                                                         *
    '*　機能：683-1_様式22H(F1)VALUE削除                         *
    '*                                                         *
    '*　返送：正常    ［True］                               *
    '*        失敗    ［False］                              *
    '*                                                         *
    '***********************************************************

    Public Function 基FD022F1削() As Boolean

        ' For each CONTL record with field 106 equal to 1 and field 20 equal to 0, deletes the
        ' 様式22HF1 rows that have that record's year, prefecture and insurer number. The scan stops
        ' at the first record with an empty field 0.
        Dim wSQL As String = ""
        基FD022F1削 = False

        Try
            For hl As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, hl) = "" Then Exit For
                If CONTL(106, hl) = 1 And CONTL(20, hl) = 0 Then

                    '年度を西暦に変換
                    Dim 日付 As String = CONTL(1, hl)
                    ' The Date result is assigned to a String, so the year literal follows the
                    ' current culture's date format rather than the "yyyy/mm/dd" text built in
                    ' 基FD022F1入2.
                    Dim 年度 As String = Date.Parse(String.Concat(日付.Substring(0, 4), "/", 日付.Substring(4, 2), "/", 日付.Substring(6, 2)))

                    wSQL = ""
                    wSQL += "DELETE FROM 様式22HF1"
                    wSQL += " WHERE "
                    wSQL += "年度 = '" & 年度 & "'"
                    ' The CONTL numbers are inserted as they stand, without going through
                    ' SQL数値_109.
                    wSQL += " AND 都道府県番号 = " & CONTL(2, hl)
                    wSQL += " AND 保険者番号 = " & CONTL(3, hl)
                    DBC.ExecuteSql5(wSQL)

                End If
            Next hl
            基FD022F1削 = True
        Catch ex As Exception
            Throw New System.Exception("基FD022F1削 " & ex.Message, ex)
        End Try
    End Function
    '***********************************************************
    '*                                                         *
    '*　機能：683-1_様式22H(F1)前取得                            *
    '*                                                         *
    '*　返送：正常    ［True］                               *
    '*        失敗    ［False］                              *
    '*                                                         *
    '***********************************************************
    Public Function 基FD022F1前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' For each CONTL record that is in the requested prefecture, has fields 106 and 20 both
        ' equal to 1, and has no 様式22HF1 row yet for year gﾈﾝﾄﾞ, inserts a row whose H01001 to
        ' H01009 and 省令8条 columns are all empty.
        Dim wSQL As String = ""
        基FD022F1前 = False

        Try
            For hl As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, hl) = "" Then Exit For
                ' The requested prefecture is padded to two digits, so "5" becomes "05" before it
                ' is compared with CONTL. Exist with pKbn 2 is True when no row exists. Because
                ' And does not short-circuit, Exist queries the database and Decimal.Parse must
                ' succeed on field 3 for every record, even when the other tests fail.
                If CONTL(2, hl) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And _
                   Exist(2, Decimal.Parse(CONTL(3, hl)), "様式22HF1", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & CONTL(2, hl)) = True And _
                   CONTL(106, hl) = 1 And CONTL(20, hl) = 1 Then

                    wSQL = ""
                    wSQL += "Insert Into 様式22HF1"
                    wSQL += "  ("
                    wSQL += "年度"
                    wSQL += ",都道府県番号"
                    wSQL += ",保険者番号"
                    wSQL += ",H01001"
                    wSQL += ",H01002"
                    wSQL += ",H01003"
                    wSQL += ",H01004"
                    wSQL += ",H01005"
                    wSQL += ",H01006"
                    wSQL += ",H01007"
                    wSQL += ",H01008"
                    wSQL += ",H01009"
                    wSQL += ",省令8条"
                    wSQL += ") Values  ("
                    ' A blank year is written as null instead of an empty string.
                    wSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    wSQL += "," & CONTL(2, hl)
                    wSQL += "," & CONTL(3, hl)
                    ' There are ten empty values, one for each of the nine H010 columns and one
                    ' for 省令8条, in column order.
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ",''"
                    wSQL += ")"
                    DBC.ExecuteSql5(wSQL)
                End If
            Next hl
            基FD022F1前 = True
        Catch ex As Exception
            Throw New System.Exception("基FD022F1前 " & ex.Message, ex)
        End Try
    End Function

End Class
