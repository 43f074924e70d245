Partial Public Class FPDCLASSck

    '''''''SPREAD入力後処理'''''''''''
    Public Function 基FD022F4続入2() As Boolean
        基FD022F4続入2 = False

        Try

            Dim SQ As String

            ' Returns False without touching the database when 入力WK is Nothing. Otherwise True is
            ' reached only after every qualifying row has been processed, because any failure is
            ' rethrown below.
            If 入力WK Is Nothing Then
                基FD022F4続入2 = False
                Exit Function
            End If

            SQ = ""
            ' Rows are read in order along the second dimension, and the first row whose field 0
            ' is Nothing or empty ends the loop, so any rows after it are ignored.
            For I As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, I) Is Nothing _
                        OrElse 入力WK(0, I) = "" Then
                    Exit For
                End If

                ' W年度 keeps the raw yyyyMMdd text for the CONTL lookups, while W年度_ holds the
                ' slashed form used in every 年度 filter; for example "20230401" gives "2023/04/01".
                ' Text shorter than eight characters makes Substring throw.
                Dim W年度 As String = 入力WK(21, I)
                Dim W年度_ As String = W年度.Substring(0, 4) & "/" & W年度.Substring(4, 2) & "/" & W年度.Substring(6, 2)
                ' The prefecture and insurer numbers are concatenated into each WHERE clause
                ' exactly as written, with no numeric check.
                Dim W都道府県番号 As String = 入力WK(22, I)
                Dim W保険者番号 As String = 入力WK(23, I)

                ' Same filter as 基FD022F4続入1, but with the codes fixed at 25 to 30 instead of
                ' passed in. Because the test uses And, the CONTL lookup runs for every non-empty
                ' row.
                If 入力WK(25, I) = "2F8" And
                        (入力WK(24, I) = 25 Or 入力WK(24, I) = 26 Or
                        入力WK(24, I) = 27 Or 入力WK(24, I) = 28 Or
                        入力WK(24, I) = 29 Or 入力WK(24, I) = 30) And
                        ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, I) & " AND TCD = " & 入力WK(22, I) & " AND HCD = " & 入力WK(23, I), 0) = 1 Then

                    Dim CMM1 As String = ""
                    CMM1 = ""
                    SQ = ""
                    SQ = SQ & "UPDATE 様式22HF4N"
                    SQ = SQ & "   SET "

                    ' Code 25 copies fields 2 to 11 into H091I to H100I. Val never throws here:
                    ' empty or non-numeric text becomes 0 and "12abc" becomes 12, so a blank cell
                    ' is written as 0 rather than stopping the import.
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H091I = " & Val(入力WK(2, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H092I = " & Val(入力WK(3, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H093I = " & Val(入力WK(4, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H094I = " & Val(入力WK(5, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H095I = " & Val(入力WK(6, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H096I = " & Val(入力WK(7, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H097I = " & Val(入力WK(8, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H098I = " & Val(入力WK(9, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H099I = " & Val(入力WK(10, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQ = SQ & CMM1 & "H100I = " & Val(入力WK(11, I))
                        CMM1 = ","
                    End If
                    ' 省令8条 is always appended, taken from the CONTL 算定省令 lookup on the raw year,
                    ' prefecture and insurer, so this SET list is never empty; the looked-up value
                    ' is placed between quotes as returned.
                    SQ = SQ & CMM1 & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & W年度 & " AND TCD=" & W都道府県番号 & " AND HCD=" & W保険者番号, 0) & "'"
                    CMM1 = ","

                    SQ = SQ & " WHERE "
                    SQ = SQ & "年度 = '" & W年度_ & "'"
                    SQ = SQ & " AND 都道府県番号 = " & 入力WK(22, I)
                    SQ = SQ & " AND 保険者番号 = " & 入力WK(23, I)

                    ' The statement is built for every qualifying code but runs only for code 25,
                    ' so 省令8条 is written only on those rows.
                    If 入力WK(24, I) = 25 Then

                        DBC.ExecuteSql5(SQ)
                    End If

                    ' The separator and buffer are reset so the next table's statement starts with
                    ' no leading comma.
                    CMM1 = ""
                    SQ = ""
                    SQ = SQ & "UPDATE 様式22HF42N"
                    SQ = SQ & "   SET "

                    ' In 様式22HF42N, code 26 fills H112I, H115I and H118I from fields 3, 6 and 9;
                    ' code 28 fills H131I to H140I from fields 2 to 11; code 29 fills H152I, H155I
                    ' and H158I from fields 3, 6 and 9.
                    If 入力WK(24, I) = 26 Then
                        SQ = SQ & CMM1 & "H112I = " & Val(入力WK(3, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        SQ = SQ & CMM1 & "H115I = " & Val(入力WK(6, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        SQ = SQ & CMM1 & "H118I = " & Val(入力WK(9, I))
                        CMM1 = ","
                    End If

                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H131I = " & Val(入力WK(2, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H132I = " & Val(入力WK(3, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H133I = " & Val(入力WK(4, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H134I = " & Val(入力WK(5, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H135I = " & Val(入力WK(6, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H136I = " & Val(入力WK(7, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H137I = " & Val(入力WK(8, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H138I = " & Val(入力WK(9, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H139I = " & Val(入力WK(10, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQ = SQ & CMM1 & "H140I = " & Val(入力WK(11, I))
                        CMM1 = ","
                    End If

                    If 入力WK(24, I) = 29 Then
                        SQ = SQ & CMM1 & "H152I = " & Val(入力WK(3, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        SQ = SQ & CMM1 & "H155I = " & Val(入力WK(6, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        SQ = SQ & CMM1 & "H158I = " & Val(入力WK(9, I))
                        CMM1 = ","
                    End If

                    SQ = SQ & " WHERE "
                    SQ = SQ & "年度 = '" & W年度_ & "'"
                    SQ = SQ & " AND 都道府県番号 = " & 入力WK(22, I)
                    SQ = SQ & " AND 保険者番号 = " & 入力WK(23, I)

                    ' Runs only for the three codes that added SET items, so a statement with an
                    ' empty SET never reaches the database; the return value of ExecuteSql5 is not
                    ' used.
                    If 入力WK(24, I) = 26 Or 入力WK(24, I) = 28 Or 入力WK(24, I) = 29 Then
                        DBC.ExecuteSql5(SQ)
                    End If

                    CMM1 = ""
                    SQ = ""
                    SQ = SQ & "UPDATE 様式22HF43N"
                    SQ = SQ & "   SET "

                    ' Codes 27 and 30 go to 様式22HF43N, each copying fields 3, 6 and 9 into its own
                    ' three columns.
                    If 入力WK(24, I) = 27 Then
                        SQ = SQ & CMM1 & "H172I = " & Val(入力WK(3, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        SQ = SQ & CMM1 & "H175I = " & Val(入力WK(6, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        SQ = SQ & CMM1 & "H178I = " & Val(入力WK(9, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQ = SQ & CMM1 & "H192I = " & Val(入力WK(3, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQ = SQ & CMM1 & "H195I = " & Val(入力WK(6, I))
                        CMM1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQ = SQ & CMM1 & "H198I = " & Val(入力WK(9, I))
                        CMM1 = ","
                    End If

                    SQ = SQ & " WHERE "
                    SQ = SQ & "年度 = '" & W年度_ & "'"
                    SQ = SQ & " AND 都道府県番号 = " & 入力WK(22, I)
                    SQ = SQ & " AND 保険者番号 = " & 入力WK(23, I)

                    If 入力WK(24, I) = 27 Or 入力WK(24, I) = 30 Then
                        DBC.ExecuteSql5(SQ)
                    End If

                End If
            Next
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner one; updates already run for earlier rows stay in place.
            Throw New Exception("基FD022F4続入2 " & ex.Message, ex)
        End Try
        基FD022F4続入2 = True
        Exit Function
    End Function

    Public Function 基FD022F4続削() As Boolean
        基FD022F4続削 = False

        Try

            Dim SQ As String

            SQ = ""
            ' CONTL rows are scanned until the first one whose field 0 is empty.
            For I As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then
                    Exit For
                End If

                ' Rows are deleted only when field 106 is 1 and field 27 is 0, whereas 基FD022F4続前
                ' inserts only when field 27 is 1, so a flagged row is handled by just one of the
                ' two.
                If CONTL(106, I) = 1 And
                    CONTL(27, I) = 0 Then

                    Dim W年度 As String = CONTL(1, I)
                    ' Date.Parse rejects impossible dates such as month 13 by throwing. Assigning
                    ' the resulting Date to a String then formats it as the current culture's
                    ' short date, so this literal can differ from the slashed text built in
                    ' 基FD022F4続入2.
                    Dim W年度_ As String = Date.Parse(W年度.Substring(0, 4) & "/" & W年度.Substring(4, 2) & "/" & W年度.Substring(6, 2))

                    SQ = ""
                    ' Only 様式22HF4N is cleared here; rows in 様式22HF42N and 様式22HF43N are left as
                    ' they are.
                    SQ = SQ & "DELETE FROM 様式22HF4N"
                    SQ = SQ & " WHERE "
                    SQ = SQ & "年度 = '" & W年度_ & "'"
                    SQ = SQ & " AND 都道府県番号 = " & CONTL(2, I)
                    SQ = SQ & " AND 保険者番号 = " & CONTL(3, I)

                    DBC.ExecuteSql5(SQ)

                End If
            Next

            基FD022F4続削 = True

        Catch ex As Exception
            Throw New Exception("基FD022F4続削 " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Inserts an empty 様式22HF4N row for each CONTL row that matches the given prefecture and
    ''' passes the flag and Exist tests. Returns True only after all rows; any failure is rethrown.
    ''' </summary>
    Public Function 基FD022F4続前(ByVal gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F4続前 = False

        Try
            Dim SQ As String
            SQ = ""

            For I As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then
                    Exit For
                End If
                ' The prefecture argument is normalised to two digits, so "5" gives "05", and
                ' compared with field 2. With And, all four tests run for every row, so a
                ' non-numeric insurer number in field 3 makes Decimal.Parse throw even when the
                ' prefecture differs.
                If CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, I)), "様式22HF4N", "保険者番号",
                                                  "年度 = '" & gﾈﾝﾄﾞ &
                                                  "' AND 都道府県番号 = " & CONTL(2, I)) And
                    CONTL(106, I) = 1 And
                    CONTL(27, I) = 1 Then

                    SQ = ""
                    SQ = SQ & "Insert Into 様式22HF4N"
                    SQ = SQ & "  ("
                    SQ = SQ & "年度"                               ' --年度
                    SQ = SQ & ",都道府県番号"                      ' --都道府県番号
                    SQ = SQ & ",保険者番号"                        ' --保険者番号
                    SQ = SQ & ",H01001"
                    SQ = SQ & ",H01002"
                    SQ = SQ & ",H01003"
                    SQ = SQ & ",H01004"
                    SQ = SQ & ",H01005"
                    SQ = SQ & ",H01006"
                    SQ = SQ & ",H01007"
                    SQ = SQ & ",H01008"
                    SQ = SQ & ",H01009"
                    SQ = SQ & ",省令8条"
                    SQ = SQ & ") Values  ("
                    ' A blank or whitespace year is written as null; otherwise it is quoted
                    ' exactly as passed, without reformatting, and a Nothing year throws at Trim.
                    SQ = SQ & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")    ' --年度
                    SQ = SQ & "," & CONTL(2, I)                    ' --都道府県番号
                    SQ = SQ & "," & CONTL(3, I)                    ' --保険者番号
                    ' These ten empty strings fill H01001 to H01009 and 省令8条, keeping thirteen
                    ' values for thirteen columns. H01001 to H01009 are the names 基FD022F4続入1
                    ' builds from H010 plus gINDX 1 to 9.
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"
                    SQ = SQ & ",''"

                    SQ = SQ & ")"

                    DBC.ExecuteSql5(SQ)

                End If

            Next

            基FD022F4続前 = True

        Catch ex As Exception
            Throw New Exception("基FD022F4続前 " & ex.Message, ex)
        End Try

    End Function
End Class
