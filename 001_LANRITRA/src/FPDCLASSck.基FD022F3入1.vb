Partial Public Class FPDCLASSck

    '******************************************************************************
    '　機能：基本情報入力Ｆ（22F3）入力　１
    '   引数：gINDX = 表示行
    '      ：gNO1 = 検索文字列１
    '      ：gNO2 = 検索文字列２
    '      ：gNO3 = 検索文字列３
    '      ：gNO4 = 検索文字列４
    ' 戻り値：True=正常終了、False=エラー終了
    '******************************************************************************
    Public Function 基FD022F3入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer, ByVal gNO4 As Integer) As Boolean

        基FD022F3入1 = False

        ' The result stays False only when 入力WK is Nothing. Any failure is rethrown, so a loop
        ' that finishes returns True.
        Try
            If 入力WK Is Nothing Then
                Exit Function
            End If

            Dim wSql As String = ""
            Dim wRet As Integer
            ' Rows are indexed as 入力WK(column, row). The first row whose column 0 is Nothing or
            ' empty ends the scan, and any rows after it are ignored.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                ' Column 21 must hold at least eight characters as yyyyMMdd. "20230401" becomes
                ' the text "2023/04/01", which the WHERE clauses below compare with 年度 as written,
                ' without parsing it as a date.
                Dim hn As String = 入力WK(21, i)
                Dim ctlNendo As String = hn.Substring(0, 4) + "/" + hn.Substring(4, 2) + "/" + hn.Substring(6, 2)

                Dim ctlTCD As String = 入力WK(22, i)
                Dim ctlHCD As String = 入力WK(23, i)

                ' A row is used only when its column 25 is "2F3", its column 24 matches one of the
                ' four numbers, and the CONTL work lookup for its year, prefecture and insurer
                ' returns 1. And does not short-circuit, so that lookup runs for every row up to
                ' the first blank one.
                If 入力WK(25, i) = "2F3" And
                   (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4) And
                    ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, i) + " AND TCD = " + 入力WK(22, i) + " AND HCD = " + 入力WK(23, i), 0) = 1 Then

                    ' wHENSYU1 is empty before the first assignment and "," after it, so the SET
                    ' list never starts with a comma. With gINDX 3 and a row matching gNO2, the
                    ' list reads "H08103 = a,H08803 = b,H08903 = c,H09003 = d,省令8条 = 'e'", where a
                    ' to d come from columns 2 to 5.
                    Dim wHENSYU1 As String = ""
                    wHENSYU1 = ""
                    wSql = ""
                    wSql += "UPDATE 様式22HF3"
                    wSql += "   SET "
                    ' A gNO1 row writes column 1 as quoted text into H010xx. It writes columns 2
                    ' to 5 as numbers into H071xx, H078xx, H079xx and H080xx, where xx is gINDX in
                    ' two digits.
                    If 入力WK(24, i) = gNO1 Then
                        wSql += wHENSYU1 + "H010" + Val(gINDX).ToString("00") + " = '" + Replace(入力WK(1, i), "'", "''") + "'"
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSql += wHENSYU1 + "H071" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(2, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSql += wHENSYU1 + "H078" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(3, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSql += wHENSYU1 + "H079" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(4, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSql += wHENSYU1 + "H080" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(5, i))
                        wHENSYU1 = ","
                    End If

                    ' A gNO2 row puts the same columns 2 to 5 into H081xx, H088xx, H089xx and
                    ' H090xx instead. If gNO1 and gNO2 are equal, both sets go into one statement.
                    If 入力WK(24, i) = gNO2 Then
                        wSql += wHENSYU1 + "H081" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(2, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSql += wHENSYU1 + "H088" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(3, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSql += wHENSYU1 + "H089" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(4, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSql += wHENSYU1 + "H090" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(5, i))
                        wHENSYU1 = ","
                    End If

                    ' 省令8条 is always set, from the CONTL work lookup for this year, prefecture and
                    ' insurer. So this SET list is never empty, even for gNO3 and gNO4 rows, whose
                    ' statement is not executed below.
                    wSql += wHENSYU1 + "省令8条" + " = '" + ワーク参照2("CONTL", "算定省令", "NENDO=" + hn + " AND TCD=" + ctlTCD + " AND HCD=" + ctlHCD, 0) + "'"
                    wHENSYU1 = ","

                    wSql += " WHERE "
                    ' The key matches the lookup's: year text from column 21, prefecture from
                    ' column 22 and insurer from column 23. Each number passes through
                    ' SqlNumber_122 before it reaches the SQL.
                    wSql += "年度 = '" + Replace(ctlNendo, "'", "''") + "'"
                    wSql += " AND 都道府県番号 = " + SqlNumber_122(入力WK(22, i))
                    wSql += " AND 保険者番号 = " + SqlNumber_122(入力WK(23, i))

                    ' Only gNO1 and gNO2 rows update 様式22HF3. An UPDATE that matches no row
                    ' changes nothing, so the values land only where a key row already exists,
                    ' such as one inserted by 基FD022F3前.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Then
                        wRet = DBC.ExecuteSql5(wSql)
                    End If

                    wHENSYU1 = ""
                    wSql = ""
                    ' The second statement goes to 様式22HF32, into the H091 to H110 columns that
                    ' 基FD022F303 and 基FD022F304 later read for the same gINDX. Its SET list stays
                    ' empty for gNO1 and gNO2 rows, and the check below keeps that statement from
                    ' running.
                    wSql += "UPDATE 様式22HF32"
                    wSql += "   SET "
                    If 入力WK(24, i) = gNO3 Then
                        wSql += wHENSYU1 + "H091" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(2, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO3 Then
                        wSql += wHENSYU1 + "H098" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(3, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO3 Then
                        wSql += wHENSYU1 + "H099" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(4, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO3 Then
                        wSql += wHENSYU1 + "H100" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(5, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO4 Then
                        wSql += wHENSYU1 + "H101" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(2, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO4 Then
                        wSql += wHENSYU1 + "H108" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(3, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO4 Then
                        wSql += wHENSYU1 + "H109" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(4, i))
                        wHENSYU1 = ","
                    End If

                    If 入力WK(24, i) = gNO4 Then
                        wSql += wHENSYU1 + "H110" + Val(gINDX).ToString("00") + " = " + SqlNumber_122(入力WK(5, i))
                        wHENSYU1 = ","
                    End If

                    wSql += " WHERE "
                    wSql += "年度 = '" + Replace(ctlNendo, "'", "''") + "'"
                    wSql += " AND 都道府県番号 = " + SqlNumber_122(入力WK(22, i))
                    wSql += " AND 保険者番号 = " + SqlNumber_122(入力WK(23, i))

                    If 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Then
                        wRet = DBC.ExecuteSql5(wSql)
                    End If
                End If

            Next

        Catch ex As Exception
            ' Rows updated before the failing row are not undone here. The original exception is
            ' kept as the inner exception.
            Throw New Exception("基FD022F3入1 " + ex.Message, ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The text is returned unchanged, so it reaches the SQL exactly as given. It is accepted if
    ''' Decimal parses it with the invariant culture and NumberStyles.Float (surrounding spaces, a
    ''' sign, a decimal point, an exponent), or if it is the word null in any case. "12.5" and "
    ''' -3e2 " pass, while "1,000", "" and Nothing throw FormatException.
    ''' </summary>
    Private Function SqlNumber_122(ByVal value As String) As String
        Dim d As Decimal
        If value IsNot Nothing AndAlso
           (Decimal.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) OrElse
            String.Equals(value.Trim(), "null", StringComparison.OrdinalIgnoreCase)) Then
            Return value
        End If
        Throw New FormatException("数値ではありません: " + If(value, ""))
    End Function
    '******************************************************************************
    '　機能：基本情報入力Ｆ（22F3）入力　２
    ' 戻り値：True=正常終了、False=エラー終了
    '******************************************************************************
    Public Function 基FD022F3入2() As Boolean

        基FD022F3入2 = False

        ' The result is False only when 入力WK is Nothing. Failures are rethrown with the function
        ' name prefixed.
        Try
            If 入力WK Is Nothing Then
                Exit Function
            End If

            Dim wSql As String = ""
            Dim wRet As Integer
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim hn As String = 入力WK(21, i)
                Dim ctlNendo As String = hn.Substring(0, 4) + "/" + hn.Substring(4, 2) + "/" + hn.Substring(6, 2)

                ' The scan is the same as in 基FD022F3入1, but only rows whose column 24 is 17 are
                ' used. Their column 1, which must be a number or null, becomes the 入力フラグ of
                ' 様式22HF32, the flag that 基FD022F305 writes out.
                If 入力WK(25, i) = "2F3" And
                   入力WK(24, i) = 17 And
                    ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, i) + " AND TCD = " + 入力WK(22, i) + " AND HCD = " + 入力WK(23, i), 0) = 1 Then

                    Dim wHENSYU1 As String = ""
                    wHENSYU1 = ""
                    wSql = ""
                    wSql += "UPDATE 様式22HF32"
                    wSql += "   SET "
                    If 入力WK(24, i) = 17 Then
                        wSql += wHENSYU1 + "入力フラグ" + " = " + SqlNumber_122(入力WK(1, i))
                        wHENSYU1 = ","
                    End If

                    wSql += " WHERE "
                    wSql += "年度 = '" + Replace(ctlNendo, "'", "''") + "'"
                    wSql += " AND 都道府県番号 = " + SqlNumber_122(入力WK(22, i))
                    wSql += " AND 保険者番号 = " + SqlNumber_122(入力WK(23, i))

                    If 入力WK(24, i) = 17 Then
                        wRet = DBC.ExecuteSql5(wSql)
                    End If
                End If

            Next

        Catch ex As Exception
            Throw New Exception("基FD022F3入2 " + ex.Message, ex)
        End Try

        Return True
    End Function
    '******************************************************************************
    '　機能：基本情報入力Ｆ（22F3）削除
    ' 戻り値：True=正常終了、False=エラー終了
    '******************************************************************************
    Public Function 基FD022F3削() As Boolean

        基FD022F3削 = False

        Try
            Dim wSql As String = ""
            Dim wRet As Integer
            ' This works like 基FD022F32削 but on 様式22HF3. Each CONTL row with column 106 = 1 and
            ' column 22 = 0 deletes its 様式22HF3 row, and the first row with an empty column 0 ends
            ' the scan.
            For i As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, i) = "" Then Exit For

                If CONTL(106, i) = 1 And CONTL(22, i) = 0 Then

                    Dim hn As String = CONTL(1, i)
                    ' Column 1 must hold at least eight characters. "20230401" parses to 1 April
                    ' 2023, and assigning that date to a String gives its current-culture short
                    ' form, which the DELETE compares with 年度.
                    Dim ctlNendo As String = Date.Parse(hn.Substring(0, 4) + "/" + hn.Substring(4, 2) + "/" + hn.Substring(6, 2))

                    wSql = ""
                    wSql += "DELETE FROM 様式22HF3"
                    wSql += " WHERE "
                    wSql += "年度 = '" + ctlNendo + "'"
                    wSql += " AND 都道府県番号 = " + CONTL(2, i)
                    wSql += " AND 保険者番号 = " + CONTL(3, i)

                    wRet = DBC.ExecuteSql5(wSql)
                End If

            Next

            基FD022F3削 = True

        Catch ex As Exception
            Throw New Exception("基FD022F3削 " + ex.Message, ex)
        End Try

        ' True is returned on every path that does not throw.
        Return True
    End Function
    '******************************************************************************
    '　機能：基本情報入力Ｆ（22F3）前表示
    '   引数：gﾈﾝﾄﾞ = 年度
    '   ：gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = 都道府県番号
    ' 戻り値：True=正常終了、False=エラー終了
    '******************************************************************************
    Public Function 基FD022F3前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD022F3前 = False

        Try
            Dim wSql As String = ""
            Dim wRet As Integer
            For i As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, i) = "" Then Exit For

                ' A row is inserted only when its prefecture equals the parameter as two-digit
                ' text, the Exist check on 様式22HF3 passes, and columns 106 and 22 are both 1. And
                ' does not short-circuit, so Exist and Decimal.Parse run for every row up to the
                ' first blank one, and a non-numeric insurer number throws.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, i)), "様式22HF3", "保険者番号", "年度 = '" + gﾈﾝﾄﾞ + "' AND 都道府県番号 = " + CONTL(2, i)) = True And
                   CONTL(106, i) = 1 And CONTL(22, i) = 1 Then

                    wSql = ""
                    wSql += "Insert Into 様式22HF3"
                    wSql += "  ("
                    wSql += "年度"
                    wSql += ",都道府県番号"
                    wSql += ",保険者番号"
                    ' Besides the key, the row starts with H01001 to H01009 and 省令8条 as empty
                    ' strings. These ten columns match the ten '' values below, and 基FD022F3入1
                    ' later fills H010xx and 省令8条.
                    wSql += ",H01001"
                    wSql += ",H01002"
                    wSql += ",H01003"
                    wSql += ",H01004"
                    wSql += ",H01005"
                    wSql += ",H01006"
                    wSql += ",H01007"
                    wSql += ",H01008"
                    wSql += ",H01009"
                    wSql += ",省令8条"
                    wSql += ") Values  ("
                    ' A blank year inserts NULL into 年度. Otherwise gﾈﾝﾄﾞ goes into the SQL quoted
                    ' as given.
                    wSql += If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" + gﾈﾝﾄﾞ + "'")
                    wSql += "," + CONTL(2, i)
                    wSql += "," + CONTL(3, i)
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ",''"
                    wSql += ")"

                    wRet = DBC.ExecuteSql5(wSql)

                End If

            Next

            基FD022F3前 = True

        Catch ex As Exception
            Throw New Exception("基FD022F3前 " + ex.Message, ex)
        End Try

        Return True
    End Function

End Class
