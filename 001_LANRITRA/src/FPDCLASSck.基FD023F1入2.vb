' Maintains 様式23 rows keyed by year, prefecture number and insurer number. One routine writes
' values from the 入力WK work array into 様式23HF01 or 様式23HF012. Another deletes 様式23HF01 rows, and a
' third inserts blank 様式23HF01 rows; those two are driven by the CONTL array. Each routine walks
' the second dimension of its array as records and stops at the first record whose element 0 is
' empty. All SQL is assembled as text: numeric keys go through 数値項目_143, which only validates
' them, and text values have single quotes doubled.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Web.HttpContext
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 様式23データの取込（保険者番号毎)[高齢受給系FD:01F1-1]
    ''' </summary>
    Public Function 基FD023F1入2() As Boolean

        基FD023F1入2 = False

        Try
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim wsql As String = ""
            Dim wRet As Integer = 0

            ' Records run along the second dimension. The loop ends at the first record whose
            ' element 0 is Nothing or empty, so records after such a gap are never read.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing _
                    OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                Dim w年度 As String = 入力WK(21, i)
                ' Row 21 holds a yyyyMMdd string, which is reshaped to yyyy/MM/dd for the WHERE
                ' clauses. This runs before the "3F1" filter, so a value shorter than eight
                ' characters throws even for a record that would be skipped.
                Dim wFrom年度 As String = w年度.Substring(0, 4) & "/" & w年度.Substring(4, 2) & "/" & w年度.Substring(6, 2)
                Dim w都道府県番号 As String = 入力WK(22, i)
                Dim w保険者番号 As String = 入力WK(23, i)

                ' AndAlso short-circuits, so CDbl on row 24 and the ワーク参照2 lookup run only when
                ' row 25 is "3F1". A non-numeric row 24 on such a record still aborts the whole
                ' import.
                If 入力WK(25, i) = "3F1" AndAlso
                        (CDbl(入力WK(24, i)) = 9 Or CDbl(入力WK(24, i)) = 10) AndAlso
                        ワーク参照2("CONTL",
                          "SEL", "NENDO = " & 数値項目_143(入力WK(21, i)) & " AND TCD = " & 数値項目_143(入力WK(22, i)) & " AND HCD = " & 数値項目_143(入力WK(23, i)),
                          0) = 1 Then

                    Dim wKanma As String = ""

                    wKanma = ""

                    ' Row 24 selects the target. Code 9 fills H011I to H020I and H022I of 様式23HF01
                    ' from rows 2 to 12. Code 10 fills H053I to H060I of 様式23HF012 from rows 4 to
                    ' 11. wKanma starts empty, so the first assignment gets no leading comma.
                    wsql = ""
                    wsql &= "UPDATE 様式23HF01"
                    wsql &= "   SET "
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H011I = " & 数値項目_143(入力WK(2, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H012I = " & 数値項目_143(入力WK(3, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H013I = " & 数値項目_143(入力WK(4, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H014I = " & 数値項目_143(入力WK(5, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H015I = " & 数値項目_143(入力WK(6, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H016I = " & 数値項目_143(入力WK(7, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H017I = " & 数値項目_143(入力WK(8, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H018I = " & 数値項目_143(入力WK(9, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H019I = " & 数値項目_143(入力WK(10, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H020I = " & 数値項目_143(入力WK(11, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 9 Then
                        wsql &= wKanma & "H022I = " & 数値項目_143(入力WK(12, i)) : wKanma = ","
                    End If
                    ' 省令8条 is appended for both codes, so the 算定省令 lookup on CONTL runs for code
                    ' 10 as well, even though this statement is executed only for code 9. The
                    ' looked-up value is written as quote-doubled text.
                    wsql &= wKanma & "省令8条 = '" & Strings.Replace(CStr(ワーク参照2("CONTL",
                                                        "算定省令",
                                                        "NENDO=" & 数値項目_143(w年度) & " AND TCD=" & 数値項目_143(w都道府県番号) & " AND HCD=" & 数値項目_143(w保険者番号),
                                                        0)), "'", "''") & "'" : wKanma = ","
                    wsql &= " WHERE "
                    wsql &= "年度 = '" & wFrom年度.Replace("'", "''") & "'"
                    wsql &= " AND 都道府県番号 = " & 数値項目_143(入力WK(22, i))
                    wsql &= " AND 保険者番号 = " & 数値項目_143(入力WK(23, i))

                    If CDbl(入力WK(24, i)) = 9 Then
                        wRet = DBC.ExecuteSql5(wsql)
                    End If

                    ' The reset keeps the first 様式23HF012 assignment from starting with the comma
                    ' left over from 省令8条.
                    wKanma = ""

                    wsql = ""
                    wsql &= "UPDATE 様式23HF012"
                    wsql &= "   SET "

                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H053I = " & 数値項目_143(入力WK(4, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H054I = " & 数値項目_143(入力WK(5, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H055I = " & 数値項目_143(入力WK(6, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H056I = " & 数値項目_143(入力WK(7, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H057I = " & 数値項目_143(入力WK(8, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H058I = " & 数値項目_143(入力WK(9, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H059I = " & 数値項目_143(入力WK(10, i)) : wKanma = ","
                    End If
                    If CDbl(入力WK(24, i)) = 10 Then
                        wsql &= wKanma & "H060I = " & 数値項目_143(入力WK(11, i)) : wKanma = ","
                    End If
                    wsql &= " WHERE "
                    wsql &= "年度 = '" & wFrom年度.Replace("'", "''") & "'"
                    wsql &= " AND 都道府県番号 = " & 数値項目_143(入力WK(22, i))
                    wsql &= " AND 保険者番号 = " & 数値項目_143(入力WK(23, i))

                    ' Only code 10 executes this statement. For code 9 the SET list stays empty,
                    ' and the built text is discarded.
                    If CDbl(入力WK(24, i)) = 10 Then
                        wRet = DBC.ExecuteSql5(wsql)
                    End If
                End If

            Next i

        Catch ex As Exception
            ' Errors surface as exceptions rather than a False result, carrying the routine name
            ' as a prefix and the original as InnerException. Only a missing 入力WK returns False.
            Throw New Exception("基FD023F1入2 " & ex.Message, ex)
        End Try


        ' This is reached only when every record up to the first blank one was processed without
        ' an exception.
        Return True


    End Function

    ''' <summary>
    ''' Checks that value parses as a Decimal under the invariant culture with NumberStyles.Float,
    ''' which allows surrounding whitespace, a sign, a decimal point and an exponent. It returns the
    ''' original text unchanged for direct use in SQL. For example, "12" returns "12" and "1e2"
    ''' passes as written, while Nothing, "1,000" or a value beyond Decimal range throws
    ''' FormatException.
    ''' </summary>
    Private Shared Function 数値項目_143(ByVal value As String) As String
        Dim w数値 As Decimal
        If value Is Nothing OrElse
            Not Decimal.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, w数値) Then
            Throw New FormatException("数値項目_143 " & value)
        End If
        Return value
    End Function
    ''' <summary>
    ''' 様式23データの削除（保険者番号毎)[高齢受給系FD:01F1-2]
    ''' </summary>
    Public Function 基FD023F1削() As Boolean

        基FD023F1削 = False

        Try

            Dim wsql As String = ""
            Dim wRet As Integer = 0

            ' Walks CONTL records until the first with an empty element 0. A record is deleted
            ' only when element 106 is 1 and element 28 is 0; And evaluates both comparisons every
            ' time.
            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                If CONTL(106, i) = 1 And
                        CONTL(28, i) = 0 Then
                    Dim w年度 As String = CONTL(1, i)
                    ' Element 1 is yyyyMMdd. It is parsed to a Date and then implicitly converted
                    ' back to String under Option Strict Off, so the year literal in the DELETE
                    ' follows the current culture's date format, not the yyyy/MM/dd text built in
                    ' 基FD023F1入2.
                    Dim wFrom年度 As String = Date.Parse(w年度.Substring(0, 4) & "/" & w年度.Substring(4, 2) & "/" & w年度.Substring(6, 2))
                    '========*****DELETE*****========
                    wsql = ""
                    wsql &= "DELETE FROM 様式23HF01"
                    wsql &= " WHERE "
                    wsql &= "年度 = '" & wFrom年度 & "'"
                    wsql &= " AND 都道府県番号 = " & 数値項目_143(CONTL(2, i))
                    wsql &= " AND 保険者番号 = " & 数値項目_143(CONTL(3, i))
                    wRet = DBC.ExecuteSql5(wsql)

                End If
            Next i

            Return True

        Catch ex As Exception
            Throw New Exception("基FD023F1削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' 様式23レコードの追加（保険者番号毎)[高齢受給系FD:01F1-3]
    ''' </summary>
    Public Function 基FD023F1前(gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD023F1前 = False

        Try

            Dim wsql As String = ""
            Dim wRet As Integer = 0

            For i As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' Because And does not short-circuit, Decimal.Parse of element 3, the Exist call
                ' and 数値項目_143 of element 2 run for every record before the blank one, even when
                ' the prefecture does not match. A bad number in any such record therefore aborts
                ' the loop. The prefecture argument is normalised with Val and the "00" format, so
                ' "7" compares as "07" and non-numeric text as "00".
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, i)), "様式23HF01", "保険者番号",
                            "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND " &
                            "都道府県番号 = " & 数値項目_143(CONTL(2, i))) = True And
                   CONTL(106, i) = 1 And
                   CONTL(28, i) = 1 Then

                    ' The new row gets the three key columns and an empty string in each of the
                    ' ten value columns, H01001 to H01009 and 省令8条. A blank gﾈﾝﾄﾞ writes a SQL
                    ' null year instead of a quoted one.
                    wsql = ""
                    wsql &= "Insert Into 様式23HF01"
                    wsql &= "  ("
                    wsql &= "年度"
                    wsql &= ",都道府県番号"
                    wsql &= ",保険者番号"
                    '高齢受給系;
                    wsql &= ",H01001"
                    wsql &= ",H01002"
                    wsql &= ",H01003"
                    wsql &= ",H01004"
                    wsql &= ",H01005"
                    wsql &= ",H01006"
                    wsql &= ",H01007"
                    wsql &= ",H01008"
                    wsql &= ",H01009"
                    wsql &= ",省令8条"
                    wsql &= ") Values  ("
                    wsql &= If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    wsql &= "," & 数値項目_143(CONTL(2, i))
                    wsql &= "," & 数値項目_143(CONTL(3, i))
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ",''"
                    wsql &= ")"
                    wRet = DBC.ExecuteSql5(wsql)
                End If

            Next i

            ' Returns True once the scan reaches the first blank record or the end of CONTL,
            ' whether or not any row was inserted.
            Return True

        Catch ex As Exception
            Throw New Exception("基FD023F1前 " & ex.Message, ex)
        End Try
    End Function


End Class
