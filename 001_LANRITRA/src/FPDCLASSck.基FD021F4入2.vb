Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    '***********************************************
    '           I   =   選択
    '           O   =   選択　対象有
    '***********************************************
    Public Function 基FD021F4入2() As Boolean
        基FD021F4入2 = False
        Try
            Dim I As Integer
            Dim strDataItem As String = ""
            Dim s As String
            Dim ret As Integer

            ' The function already returned False on entry, and this guard leaves with that value
            ' when there is no input array. Any failure inside the loop is rethrown rather than
            ' returned as False.
            If 入力WK Is Nothing Then
                基FD021F4入2 = False
                Exit Function
            End If

            s = ""
            ' Rows are read along the second dimension and are packed from index 0. The first row
            ' whose field 0 is Nothing or empty ends the loop, and rows after it are never read.
            For I = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, I) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, I) = "" Then
                    Exit For
                Else
                    ' Field 21 is expected in yyyyMMdd form. 年度 keeps it raw for the lookups,
                    ' while 日付 turns 20230401 into 2023/04/01 and is the quoted value matched in
                    ' every WHERE clause. A value under eight characters throws in Substring.
                    Dim 年度 As String
                    Dim 日付 As String
                    Dim 都道府県番号 As String
                    Dim 保険者番号 As String

                    年度 = 入力WK(21, I)                  '年度
                    日付 = 年度.Substring(0, 4) + "/" + 年度.Substring(4, 2) + "/" + 年度.Substring(6, 2)        '日付
                    都道府県番号 = 入力WK(22, I)          '都道府県番号
                    保険者番号 = 入力WK(23, I)            '保険者番号

                    ' A row is skipped unless its type is 1F4, its code in field 24 is 25 to 30,
                    ' and the CONTL lookup returns 1. With Option Strict Off, field 24 is
                    ' converted for the numeric comparisons. And does not short-circuit, so the
                    ' lookup runs even for rows of other types. Fields 21 to 23 enter that filter
                    ' as raw text. Here the codes are fixed, whereas 基FD021F4入1 takes them as gNO1
                    ' to gNO6.
                    If Not (入力WK(25, I) = "1F4" And (入力WK(24, I) = 25 Or 入力WK(24, I) = 26 Or 入力WK(24, I) = 27 Or 入力WK(24, I) = 28 Or 入力WK(24, I) = 29 Or 入力WK(24, I) = 30) And ワーク参照2("CONTL", "SEL", "NENDO = " + 入力WK(21, I) + " AND TCD = " + 入力WK(22, I) + " AND HCD = " + 入力WK(23, I), 0) = 1) Then
                        Continue For
                    End If

                    s = ""
                    s += "UPDATE 様式21HF4"
                    s += "   SET "

                    ' Each code writes one fixed group of columns ending in I. Code 25 goes to
                    ' 様式21HF4, codes 26, 28 and 29 to 様式21HF42, and codes 27 and 30 to 様式21HF43.
                    ' strDataItem starts empty and becomes a comma after the first column, so a
                    ' SET list never begins with a comma.
                    strDataItem = ""
                    If 入力WK(24, I) = 25 Then
                        ' Val reads the leading number and yields 0 for text that has none. So
                        ' "12abc" writes 12 and an empty field writes 0. Unlike SQL数値_92 in
                        ' 基FD021F4入1, nothing here throws on non-numeric input.
                        s = s + strDataItem + "H091I = " + CStr(Val(入力WK(02, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H092I = " + CStr(Val(入力WK(03, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H093I = " + CStr(Val(入力WK(04, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H094I = " + CStr(Val(入力WK(05, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H095I = " + CStr(Val(入力WK(06, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H096I = " + CStr(Val(入力WK(07, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H097I = " + CStr(Val(入力WK(08, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H098I = " + CStr(Val(入力WK(09, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H099I = " + CStr(Val(入力WK(10, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        s = s + strDataItem + "H100I = " + CStr(Val(入力WK(11, I)))
                        strDataItem = ","
                    End If

                    ' The 算定省令 value from CONTL is appended as the only quoted column for every
                    ' row that passed the filter. Its lookup uses the raw 年度 rather than the
                    ' slashed 日付. For codes other than 25 it becomes the whole SET list, but that
                    ' statement is then not run.
                    s = s + strDataItem + "省令8条 = '" + ワーク参照2("CONTL", "算定省令", "NENDO=" + 年度 + " AND TCD=" + 都道府県番号 + " AND HCD=" + 保険者番号, 0) + "'"

                    strDataItem = ","

                    s += " WHERE "
                    s = s + "年度 = '" + 日付 + "'"
                    s = s + " AND 都道府県番号 = " + 入力WK(22, I)
                    s = s + " AND 保険者番号 = " + 入力WK(23, I)
                    ' Only code 25 executes this statement. For other codes it is built and
                    ' discarded.
                    If 入力WK(24, I) = 25 Then
                        ret = DBC.ExecuteSql5(s)
                    End If

                    ' The previous block left the separator as a comma, so resetting it here keeps
                    ' the next SET list from starting with one.
                    strDataItem = ""

                    '総括02
                    s = ""
                    s += "UPDATE 様式21HF42"
                    s += "   SET "
                    If 入力WK(24, I) = 26 Then
                        s = s + strDataItem + "H112I = " + CStr(Val(入力WK(03, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        s = s + strDataItem + "H115I = " + CStr(Val(入力WK(06, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        s = s + strDataItem + "H118I = " + CStr(Val(入力WK(09, I)))
                        strDataItem = ","
                    End If

                    ' Code 28 writes ten columns, H131I to H140I, from fields 2 to 11, the same
                    ' span code 25 uses. Codes 26 and 29 take only fields 3, 6 and 9.
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H131I = " + CStr(Val(入力WK(02, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H132I = " + CStr(Val(入力WK(03, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H133I = " + CStr(Val(入力WK(04, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H134I = " + CStr(Val(入力WK(05, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H135I = " + CStr(Val(入力WK(06, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H136I = " + CStr(Val(入力WK(07, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H137I = " + CStr(Val(入力WK(08, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H138I = " + CStr(Val(入力WK(09, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H139I = " + CStr(Val(入力WK(10, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        s = s + strDataItem + "H140I = " + CStr(Val(入力WK(11, I)))
                        strDataItem = ","
                    End If

                    If 入力WK(24, I) = 29 Then
                        s = s + strDataItem + "H152I = " + CStr(Val(入力WK(03, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        s = s + strDataItem + "H155I = " + CStr(Val(入力WK(06, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        s = s + strDataItem + "H158I = " + CStr(Val(入力WK(09, I)))
                        strDataItem = ","
                    End If

                    s += " WHERE "
                    s = s + "年度 = '" + 日付 + "'"
                    s = s + " AND 都道府県番号 = " + 入力WK(22, I)
                    s = s + " AND 保険者番号 = " + 入力WK(23, I)
                    ' Each row has one code, so at most one of the three groups is in the SET
                    ' list. Running only for 26, 28 or 29 keeps that list from being empty.
                    If 入力WK(24, I) = 26 Or 入力WK(24, I) = 28 Or 入力WK(24, I) = 29 Then
                        ret = DBC.ExecuteSql5(s)
                    End If

                    strDataItem = ""

                    '総括03
                    s = ""
                    s += "UPDATE 様式21HF43"
                    s += "   SET "
                    If 入力WK(24, I) = 27 Then
                        s = s + strDataItem + "H172I = " + CStr(Val(入力WK(03, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        s = s + strDataItem + "H175I = " + CStr(Val(入力WK(06, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        s = s + strDataItem + "H178I = " + CStr(Val(入力WK(09, I)))
                        strDataItem = ","
                    End If

                    If 入力WK(24, I) = 30 Then
                        s = s + strDataItem + "H192I = " + CStr(Val(入力WK(03, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        s = s + strDataItem + "H195I = " + CStr(Val(入力WK(06, I)))
                        strDataItem = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        s = s + strDataItem + "H198I = " + CStr(Val(入力WK(09, I)))
                        strDataItem = ","
                    End If

                    s += " WHERE "
                    s = s + "年度 = '" + 日付 + "'"
                    s = s + " AND 都道府県番号 = " + 入力WK(22, I)
                    s = s + " AND 保険者番号 = " + 入力WK(23, I)
                    ' Codes 27 and 30 share 様式21HF43 in the same way. Taken together, each
                    ' accepted code from 25 to 30 runs exactly one UPDATE per row.
                    If 入力WK(24, I) = 27 Or 入力WK(24, I) = 30 Then
                        ret = DBC.ExecuteSql5(s)
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any failure, such as a short date field or a database error, stops the loop. The
            ' method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("基FD021F4入2 " + ex.Message, ex)
        End Try

        基FD021F4入2 = True

    End Function
    '***********************************************
    '           I   =   選択
    '           O   =   選択　対象有
    '***********************************************
    Public Function 基FD021F4削() As Boolean
        基FD021F4削 = False
        Try
            Dim I As Integer
            Dim s As String
            Dim ret As Integer

            s = ""
            ' CONTL is scanned with the same packing rule as the input array: the first row with
            ' an empty field 0 ends the scan.
            For I = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then
                    Exit For
                Else
                    Dim 年度 As String
                    Dim 日付 As String

                    ' Only rows flagged 1 in field 106 and 0 in field 15 are deleted. 基FD021F4前
                    ' acts on the same field 106 flag but requires field 15 to be 1, so the two
                    ' methods never act on the same CONTL row.
                    If CONTL(106, I) = 1 And CONTL(15, I) = 0 Then
                        年度 = CONTL(1, I)
                        日付 = Date.Parse(年度.Substring(0, 4) + "/" + 年度.Substring(4, 2) + "/" + 年度.Substring(6, 2))

                        ' Date.Parse checks the yyyyMMdd value of field 1, so an impossible date
                        ' such as 20230231 throws and ends the run. The parsed Date is then turned
                        ' back into text for the quoted 年度 comparison.
                        s = ""
                        s += "DELETE FROM 様式21HF4"
                        s += " WHERE "
                        s = s + "年度 = '" + 日付 + "'"
                        s = s + " AND 都道府県番号 = " + CONTL(2, I)
                        s = s + " AND 保険者番号 = " + CONTL(3, I)
                        ' The DELETE removes every 様式21HF4 row for that year, with the prefecture
                        ' number from field 2 and the insurer number from field 3. Both numbers
                        ' are embedded as raw text.
                        ret = DBC.ExecuteSql5(s)
                    End If

                End If
            Next

            基FD021F4削 = True

        Catch ex As Exception
            Throw New Exception("基FD021F4削 " + ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a blank 様式21HF4 row for each CONTL entry of the given prefecture that the Exist
    ''' check accepts. This seeds the columns that 基FD021F4入1 later fills.
    ''' </summary>
    Public Function 基FD021F4前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F4前 = False

        Try
            Dim i As Integer
            Dim s As String
            Dim ret As Integer

            s = ""
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                Else
                    ' The prefecture parameter is passed through Val and two-digit formatting, so
                    ' "7" and "07" both match a field 2 of 07. And does not short-circuit, so
                    ' Decimal.Parse of field 3 and the Exist call run for every row up to the
                    ' first empty one. A non-numeric insurer number throws.
                    If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF4", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(15, i) = 1 Then
                        s = ""
                        s += "Insert Into 様式21HF4"
                        s += "  ("
                        s += "年度"
                        s += ",都道府県番号"
                        s += ",保険者番号"
                        s += ",H01001"
                        s += ",H01002"
                        s += ",H01003"
                        s += ",H01004"
                        s += ",H01005"
                        s += ",H01006"
                        s += ",H01007"
                        s += ",H01008"
                        s += ",H01009"
                        s += ",省令8条"
                        s += ") Values  ("
                        ' A blank or all-space year inserts NULL. Otherwise the year is quoted
                        ' exactly as passed, with no trimming or date conversion.
                        s += If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & gﾈﾝﾄﾞ & "'") 'NENDO
                        s = s & "," & CONTL(2, i) '都道府県番号
                        s = s & "," & CONTL(3, i) '保険者番号
                        ' Ten empty strings follow, one for each of H01001 to H01009 and 省令8条,
                        ' matching the column list above. 基FD021F4入1 writes H010 plus gINDX, so
                        ' gINDX values 1 to 9 land on these seeded columns.
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ",''"
                        s += ")"

                        'リターンコード
                        ret = DBC.ExecuteSql5(s)
                    End If

                End If
            Next i

        Catch ex As Exception
            Throw New Exception("基FD021F4前 " & ex.Message, ex)
        End Try

        基FD021F4前 = True

    End Function
End Class
