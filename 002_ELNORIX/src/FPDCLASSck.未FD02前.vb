Imports System.Data.OleDb
Imports System.Globalization
Partial Public Class FPDCLASSck

    '================================================================================
    Public Function 未FD02前(ByVal gﾈﾝﾄﾞ As String _
                            , ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        '================================================================================
        未FD02前 = False
        ' Inserts one placeholder 様式2M row for each qualifying CONTL column, using the given year
        ' and the CONTL prefecture and insurer numbers. The method returns True once every
        ' qualifying row has been inserted; any failure is rethrown instead of returning False.
        Try
            '--------------------------------------------------------------------------------

            Dim SQLWHERE As String = ""
            Dim SQL As String = ""

            ' CONTL is scanned along its second dimension. The first column whose element 0 is
            ' empty ends the scan, so only the filled columns before it are processed.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                ' The prefecture argument is normalised to two digits before it is compared: "7"
                ' gives "07", "13" stays "13", and non-numeric text gives "00". VB's And does not
                ' short-circuit, so Decimal.Parse and the Exist query run for every column, even
                ' one from another prefecture. A CONTL(3) value that cannot be parsed therefore
                ' throws. A row is inserted only when all four tests hold, including columns 106
                ' and 7 both equal to 1.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式2M", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(7, i) = 1 Then

                    SQL = ""
                    SQL &= "Insert Into 様式2M"
                    SQL &= "  ("
                    SQL &= "年度"
                    SQL &= ",都道府県番号"
                    SQL &= ",保険者番号"
                    SQL &= ",M011"
                    SQL &= ",M012"
                    SQL &= ",M013"
                    SQL &= ",M017"
                    SQL &= ",M018"
                    SQL &= ",M019"
                    SQL &= ",M020"
                    SQL &= ",M021"
                    SQL &= ",M031"
                    SQL &= ",M032"
                    SQL &= ",省令8条"
                    SQL &= ") Values  ("
                    ' A blank year is written as SQL null. Any other year is quoted exactly as
                    ' passed in.
                    SQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    ' The prefecture and insurer numbers are spliced in unquoted, straight from
                    ' CONTL, so they must already be numeric text.
                    SQL &= "," & CONTL(2, i)
                    SQL &= "," & CONTL(3, i)
                    ' The remaining columns are seeded in the same order as the column list above:
                    ' empty strings for the text columns, null for M013, 0 for M031 and M032, and
                    ' an empty 省令8条. 未FD02入 later overwrites these through an UPDATE keyed on the
                    ' same year, prefecture and insurer.
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",null"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",0"
                    SQL &= ",0"
                    SQL &= ",''"
                    SQL &= ")"

                    ' Each INSERT is executed on its own as soon as it is built. Rows inserted
                    ' before a failure stay in the table.
                    DBC.ExecuteSql5(SQL)
                End If
            Next
            未FD02前 = True
        Catch ex As Exception

            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception, so the caller can tell which step failed.
            Throw New System.Exception("未FD02前 " & ex.Message, ex)
        End Try
        Exit Function
    End Function
    '================================================================================
    Public Function 未FD07前(ByVal gﾈﾝﾄﾞ As String _
                            , ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        '================================================================================
        未FD07前 = False
        ' Follows the same steps as 未FD02前, but for 様式7M. It is gated on CONTL column 8 instead of
        ' column 7.
        Try
            '--------------------------------------------------------------------------------

            Dim SQLWHERE As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                ' As in 未FD02前, the non-short-circuit And evaluates Exist and Decimal.Parse for
                ' every filled CONTL column, whatever its prefecture.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式7M", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(8, i) = 1 Then
                    SQL = ""
                    SQL &= "Insert Into 様式7M"
                    SQL &= "  ("
                    SQL &= "年度"
                    SQL &= ",都道府県番号"
                    SQL &= ",保険者番号"
                    SQL &= ",M011"
                    SQL &= ",M012"
                    SQL &= ",M013"
                    SQL &= ",M017"
                    SQL &= ",M018"
                    SQL &= ",M019"
                    SQL &= ",M020"
                    SQL &= ",M021"
                    SQL &= ",M031"
                    SQL &= ",M034"
                    SQL &= ",M035"
                    SQL &= ",M036"
                    SQL &= ",M037"
                    SQL &= ",省令8条"
                    SQL &= ") Values  ("
                    SQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    SQL &= "," & CONTL(2, i)
                    SQL &= "," & CONTL(3, i)
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",null"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",''"
                    SQL &= ",''"
                    ' Unlike 様式2M, M031 starts as null here. 未FD07入 later fills it with a date,
                    ' while M034 to M037 start at 0 and are later filled with numbers.
                    SQL &= ",null"
                    SQL &= ",0"
                    SQL &= ",0"
                    SQL &= ",0"
                    SQL &= ",0"
                    SQL &= ",''"
                    SQL &= ")"

                    DBC.ExecuteSql5(SQL)
                End If
            Next

            未FD07前 = True
        Catch ex As Exception

            Throw New System.Exception("未FD07前 " & ex.Message, ex)
        End Try
        Exit Function
    End Function
    '================================================================================
    Public Function 未FD001削() As Boolean
        '================================================================================
        未FD001削 = False
        ' Deletes the 繰入金額 row for every filled CONTL column whose column 106 is 1 and whose
        ' column 6 is 0. Unlike the insert methods, this does not filter by prefecture.
        Try
            '--------------------------------------------------------------------------------

            Dim SQLWHERE As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' Column 6 plays the same role for 繰入金額 that column 7 plays for 様式2M and column 8
                ' for 様式7M: 1 means the row is kept or created, 0 means it is removed here.
                If CONTL(106, i) = 1 And CONTL(6, i) = 0 Then
                    Dim x1 As String = CONTL(1, i)
                    ' CONTL(1) must be at least eight characters in yyyymmdd form, otherwise
                    ' Substring throws. For example, "20240401" becomes "2024/04/01", is parsed to
                    ' a Date, and is then turned back into text by assignment to a String.
                    Dim gNENDOw As String = Date.Parse(x1.Substring(0, 4) & "/" & x1.Substring(4, 2) & "/" & x1.Substring(6, 2))

                    SQL = ""
                    SQL &= "DELETE FROM 繰入金額"
                    SQL &= " WHERE "
                    ' The year literal is the Date's text in the current culture's short date
                    ' format. It matches stored values only when that format agrees with how the
                    ' year was stored.
                    SQL &= "年度 = '" & gNENDOw & "'"
                    SQL &= " AND 都道府県番号 = " & CONTL(2, i)
                    SQL &= " AND 保険者番号 = " & CONTL(3, i)

                    ' One DELETE runs per qualifying column. A column with no matching row simply
                    ' deletes nothing.
                    DBC.ExecuteSql5(SQL)
                End If
            Next

            未FD001削 = True
        Catch ex As Exception

            Throw New System.Exception("未FD001削 " & ex.Message, ex)
        End Try
        Exit Function
    End Function
    '================================================================================
    Public Function 未FD02削() As Boolean
        '================================================================================
        未FD02削 = False
        ' Removes 様式2M rows for columns whose column 106 is 1 and column 7 is 0. The year is
        ' converted the same way as in 未FD001削.
        Try
            '--------------------------------------------------------------------------------

            Dim SQLWHERE As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                If CONTL(106, i) = 1 And CONTL(7, i) = 0 Then
                    Dim x1 As String = CONTL(1, i)
                    Dim gNENDOw As String = Date.Parse(x1.Substring(0, 4) & "/" & x1.Substring(4, 2) & "/" & x1.Substring(6, 2))

                    SQL = ""
                    SQL &= "DELETE FROM 様式2M"
                    SQL &= " WHERE "
                    SQL &= "年度 = '" & gNENDOw & "'"
                    SQL &= " AND 都道府県番号 = " & CONTL(2, i)
                    SQL &= " AND 保険者番号 = " & CONTL(3, i)

                    DBC.ExecuteSql5(SQL)
                End If
            Next

            未FD02削 = True
        Catch ex As Exception

            Throw New System.Exception("未FD02削 " & ex.Message, ex)
        End Try
        Exit Function
    End Function
    '================================================================================
    Public Function 未FD07削() As Boolean
        '================================================================================
        未FD07削 = False
        ' Removes 様式7M rows for columns whose column 106 is 1 and column 8 is 0. The year is
        ' converted the same way as in 未FD001削.
        Try
            '--------------------------------------------------------------------------------

            Dim SQLWHERE As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                If CONTL(106, i) = 1 And CONTL(8, i) = 0 Then
                    Dim x1 As String = CONTL(1, i)
                    Dim gNENDOw As String = Date.Parse(x1.Substring(0, 4) & "/" & x1.Substring(4, 2) & "/" & x1.Substring(6, 2))

                    SQL = ""
                    SQL &= "DELETE FROM 様式7M"
                    SQL &= " WHERE "
                    SQL &= "年度 = '" & gNENDOw & "'"
                    SQL &= " AND 都道府県番号 = " & CONTL(2, i)
                    SQL &= " AND 保険者番号 = " & CONTL(3, i)

                    DBC.ExecuteSql5(SQL)
                End If
            Next

            未FD07削 = True
        Catch ex As Exception

            Throw New System.Exception("未FD07削 " & ex.Message, ex)
        End Try
        Exit Function
    End Function
    '================================================================================
    Public Function 未FD001入() As Boolean
        '================================================================================
        未FD001入 = False
        ' Copies each 入力WK column with form code "001" into the existing 繰入金額 row that shares its
        ' year, prefecture and insurer number. Column 24 selects which group of M columns the
        ' values in elements 1 to 5 are written to.
        Try
            ' With no input work array there is nothing to apply, so the method returns False.
            ' This is the only path that returns False without throwing.
            If 入力WK Is Nothing Then Return False
            '--------------------------------------------------------------------------------
            Dim SQLSET As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The first column whose element 0 is Nothing or empty ends the scan.
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim x1 As String = 入力WK(21, i)
                ' Element 21 is yyyymmdd text and is sliced into "yyyy/mm/dd" without date
                ' parsing. For example, "20240401" gives "2024/04/01", the form used in the WHERE
                ' clause.
                Dim gNENDOw As String = x1.Substring(0, 4) & "/" & x1.Substring(4, 2) & "/" & x1.Substring(6, 2)
                Dim gTcode As String = 入力WK(22, i)
                Dim gHcode As String = 入力WK(23, i)

                ' The column is applied only when its form code matches and the CONTL lookup for
                ' the same year, prefecture and insurer returns 1. The lookup filter uses elements
                ' 21 to 23 as raw text.
                If 入力WK(25, i) = "001" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    ' HEN is the separator written before each assignment. It is empty before the
                    ' first one and a comma afterwards, so the SET list never starts with a comma.
                    Dim HEN As String = ""
                    HEN = ""
                    SQL = ""
                    SQL &= "UPDATE 繰入金額"
                    SQL &= "   SET "
                    ' Type 1 fills M011 to M015, type 2 fills M021 to M024, and type 3 fills M031
                    ' to M035. 数値 turns every value into invariant numeric text, so "1,000" or an
                    ' empty cell throws instead of producing bad SQL.
                    If 入力WK(24, i) = 1 Then
                        SQL &= HEN & "M011 = " & 数値(入力WK(1, i))
                        HEN = ","
                        SQL &= HEN & "M012 = " & 数値(入力WK(2, i))
                        SQL &= HEN & "M013 = " & 数値(入力WK(3, i))
                        SQL &= HEN & "M014 = " & 数値(入力WK(4, i))
                        SQL &= HEN & "M015 = " & 数値(入力WK(5, i))
                    End If
                    If 入力WK(24, i) = 2 Then
                        SQL &= HEN & "M021 = " & 数値(入力WK(1, i))
                        HEN = ","
                        SQL &= HEN & "M022 = " & 数値(入力WK(2, i))
                        SQL &= HEN & "M023 = " & 数値(入力WK(3, i))
                        SQL &= HEN & "M024 = " & 数値(入力WK(4, i))
                    End If
                    If 入力WK(24, i) = 3 Then
                        SQL &= HEN & "M031 = " & 数値(入力WK(1, i))
                        HEN = ","
                        SQL &= HEN & "M032 = " & 数値(入力WK(2, i))
                        SQL &= HEN & "M033 = " & 数値(入力WK(3, i))
                        SQL &= HEN & "M034 = " & 数値(入力WK(4, i))
                        SQL &= HEN & "M035 = " & 数値(入力WK(5, i))
                    End If
                    ' 省令8条 is always set, from the CONTL 算定省令 lookup. For a type outside 1 to 3 it
                    ' would be the only assignment, with no leading comma.
                    SQL &= HEN & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & x1 & " AND TCD=" & gTcode & " AND HCD=" & gHcode, 0) & "'"
                    HEN = ","
                    SQL &= " WHERE "
                    ' Quotes are doubled here so the year literal stays intact.
                    SQL &= "年度 = '" & Replace(gNENDOw, "'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & 数値(入力WK(22, i))
                    SQL &= " AND 保険者番号 = " & 数値(入力WK(23, i))

                    ' A column whose type is not 1, 2 or 3 builds a statement but never runs it.
                    If 入力WK(24, i) = 1 Or 入力WK(24, i) = 2 Or 入力WK(24, i) = 3 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                End If

            Next i

        Catch ex As Exception

            ' On failure, the rows updated before the error stay changed. True is set only after
            ' the whole loop finishes.
            Throw New System.Exception("未FD001入 " & ex.Message, ex)
        End Try

        未FD001入 = True

        Exit Function
    End Function
    '================================================================================
    Public Function 未FD02入() As Boolean
        '================================================================================
        未FD02入 = False
        ' Applies 入力WK columns with form code "020" to 様式2M, using the same keys, separator
        ' handling and type switch as 未FD001入.
        Try
            If 入力WK Is Nothing Then Return False
            '--------------------------------------------------------------------------------
            Dim SQLSET As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim x1 As String = 入力WK(21, i)
                Dim gNENDOw As String = x1.Substring(0, 4) & "/" & x1.Substring(4, 2) & "/" & x1.Substring(6, 2)
                Dim gTcode As String = 入力WK(22, i)
                Dim gHcode As String = 入力WK(23, i)

                If 入力WK(25, i) = "020" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim HEN As String = ""
                    HEN = ""
                    SQL = ""
                    SQL &= "UPDATE 様式2M"
                    SQL &= "   SET "
                    If 入力WK(24, i) = 1 Then
                        ' Text values have each single quote doubled so they can sit inside a
                        ' quoted SQL literal. For example, O'Neil becomes O''Neil.
                        SQL &= HEN & "M011 = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        HEN = ","
                        SQL &= HEN & "M012 = '" & Replace(入力WK(2, i), "'", "''") & "'"
                        ' Element 3 is a year number that is combined with month element 4 and day
                        ' element 5. A value of 0, which includes blank or non-numeric text,
                        ' stores null.
                        If Val(入力WK(3, i)) = 0 Then
                            SQL &= HEN & "M013 = null"
                        Else
                            If Val(入力WK(3, i)) >= 20 Then
                                ' The year is added to an offset read through Refer2. Values of 20
                                ' and above use the 和暦西暦変換変数 offset, and lower values use 和暦西暦変数年.
                                ' For example, if the lookup gives 1000, year "5", month "4" and
                                ' day "1" give "1005"+"04"+"01", which Val turns into 10050401 and
                                ' the format renders as "1005/04/01".
                                SQL &= HEN & "M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, i))).ToString("0000") & Val(入力WK(4, i)).ToString("00") & Val(入力WK(5, i)).ToString("00")).ToString("0000/00/00") & "'"
                            Else
                                SQL &= HEN & "M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, i))).ToString("0000") & Val(入力WK(4, i)).ToString("00") & Val(入力WK(5, i)).ToString("00")).ToString("0000/00/00") & "'"
                            End If
                        End If
                        SQL &= HEN & "M017 = '" & Replace(入力WK(6, i), "'", "''") & "'"
                        SQL &= HEN & "M018 = '" & Replace(入力WK(7, i), "'", "''") & "'"
                        SQL &= HEN & "M019 = '" & Replace(入力WK(8, i), "'", "''") & "'"
                        SQL &= HEN & "M020 = '" & Replace(入力WK(9, i), "'", "''") & "'"
                    End If
                    ' Type 2 sets only M021. Type 3 sets M031 and M032 as numbers through 数値.
                    If 入力WK(24, i) = 2 Then
                        SQL &= HEN & "M021 = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        HEN = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        SQL &= HEN & "M031 = " & 数値(入力WK(1, i))
                        HEN = ","
                        SQL &= HEN & "M032 = " & 数値(入力WK(2, i))
                    End If
                    SQL &= HEN & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & x1 & " AND TCD=" & gTcode & " AND HCD=" & gHcode, 0) & "'"
                    HEN = ","
                    SQL &= " WHERE "
                    SQL &= "年度 = '" & Replace(gNENDOw, "'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & 数値(入力WK(22, i))
                    SQL &= " AND 保険者番号 = " & 数値(入力WK(23, i))

                    If 入力WK(24, i) = 1 Or 入力WK(24, i) = 2 Or 入力WK(24, i) = 3 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                End If
            Next i

        Catch ex As Exception
            Throw New System.Exception("未FD02入 " & ex.Message, ex)
        End Try

        未FD02入 = True

        Exit Function
    End Function
    '================================================================================
    Public Function 未FD07入() As Boolean
        '================================================================================
        未FD07入 = False
        ' Applies 入力WK columns with form code "070" to 様式7M. Types 1 and 2 are handled as in
        ' 未FD02入, while type 3 carries a date plus four numbers.
        Try
            If 入力WK Is Nothing Then Return False
            '--------------------------------------------------------------------------------
            Dim SQLSET As String = ""
            Dim SQL As String = ""

            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim x1 As String = 入力WK(21, i)
                Dim gNENDOw As String = x1.Substring(0, 4) & "/" & x1.Substring(4, 2) & "/" & x1.Substring(6, 2)
                Dim gTcode As String = 入力WK(22, i)
                Dim gHcode As String = 入力WK(23, i)

                ' The CONTL SEL lookup must return 1 for the column's year, prefecture and
                ' insurer. Otherwise the column is skipped.
                If 入力WK(25, i) = "070" And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    Dim HEN As String = ""
                    HEN = ""
                    SQL = ""
                    SQL &= "UPDATE 様式7M"
                    SQL &= "   SET "
                    If 入力WK(24, i) = 1 Then
                        SQL &= HEN & "M011 = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        HEN = ","
                        SQL &= HEN & "M012 = '" & Replace(入力WK(2, i), "'", "''") & "'"
                        If Val(入力WK(3, i)) = 0 Then
                            SQL &= HEN & "M013 = null"
                        ElseIf Val(入力WK(3, i)) >= 20 Then
                            SQL &= HEN & "M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, i))).ToString("0000") & Val(入力WK(4, i)).ToString("00") & Val(入力WK(5, i)).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            SQL &= HEN & "M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, i))).ToString("0000") & Val(入力WK(4, i)).ToString("00") & Val(入力WK(5, i)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        SQL &= HEN & "M017 = '" & Replace(入力WK(6, i), "'", "''") & "'"
                        SQL &= HEN & "M018 = '" & Replace(入力WK(7, i), "'", "''") & "'"
                        SQL &= HEN & "M019 = '" & Replace(入力WK(8, i), "'", "''") & "'"
                        SQL &= HEN & "M020 = '" & Replace(入力WK(9, i), "'", "''") & "'"
                    End If
                    If 入力WK(24, i) = 2 Then
                        SQL &= HEN & "M021 = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        HEN = ","
                    End If
                    If 入力WK(24, i) = 3 Then
                        ' For type 3, elements 1 to 3 hold the year, month and day of M031. They
                        ' follow the same null, threshold-20 and offset rules as M013 in type 1.
                        If Val(入力WK(1, i)) = 0 Then
                            SQL &= HEN & "M031 = null"
                        ElseIf Val(入力WK(1, i)) >= 20 Then
                            SQL &= HEN & "M031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(1, i))).ToString("0000") & Val(入力WK(2, i)).ToString("00") & Val(入力WK(3, i)).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            SQL &= HEN & "M031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(1, i))).ToString("0000") & Val(入力WK(2, i)).ToString("00") & Val(入力WK(3, i)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                        ' The separator is set to a comma after the date branch because no branch
                        ' above sets it. This keeps the M034 assignment from being glued onto
                        ' M031.
                        HEN = ","
                        ' Elements 4 to 7 go to M034 to M037 as invariant numbers. Any one that is
                        ' blank or unparsable fails the whole method.
                        SQL &= HEN & "M034 = " & 数値(入力WK(4, i))
                        SQL &= HEN & "M035 = " & 数値(入力WK(5, i))
                        SQL &= HEN & "M036 = " & 数値(入力WK(6, i))
                        SQL &= HEN & "M037 = " & 数値(入力WK(7, i))
                    End If
                    SQL &= HEN & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & x1 & " AND TCD=" & gTcode & " AND HCD=" & gHcode, 0) & "'"
                    HEN = ","
                    SQL &= " WHERE "
                    SQL &= "年度 = '" & Replace(gNENDOw, "'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & 数値(入力WK(22, i))
                    SQL &= " AND 保険者番号 = " & 数値(入力WK(23, i))

                    If 入力WK(24, i) = 1 Or 入力WK(24, i) = 2 Or 入力WK(24, i) = 3 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                End If
            Next i

        Catch ex As Exception
            Throw New System.Exception("未FD07入 " & ex.Message, ex)
        End Try

        未FD07入 = True

        Exit Function
    End Function

    ''' <summary>
    ''' The text is trimmed and parsed as a Decimal with invariant culture, allowing a sign, a
    ''' decimal point and an exponent but no thousands separator. The result is then written back in
    ''' invariant form, so " 1.5e3 " becomes "1500" and "-0.50" becomes "-0.50". Empty text throws
    ''' FormatException, and Nothing fails at Trim.
    ''' </summary>
    Private Function 数値(ByVal s As String) As String
        Return Decimal.Parse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
