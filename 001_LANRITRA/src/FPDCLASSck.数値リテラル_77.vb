Option Strict Off
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Math

Partial Public Class FPDCLASSck

    Private Shared Function 数値リテラル_77(ByVal 値 As String) As String
        ' Parses with NumberStyles.Float plus AllowThousands under the invariant culture and
        ' prints the Decimal back the same way, so a thousands separator is dropped and trailing
        ' zeros are kept, for example "1,234.50" becomes "1234.50" and "1E3" becomes "1000". The
        ' result holds only digits, an optional leading minus and a period, so callers can splice
        ' it straight into the SQL text. An empty, blank or non-numeric value throws, and the
        ' caller's Catch wraps that error.
        Return Decimal.Parse(値, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function
    '----------------------------------------------------------------------------------
    '【基FD021F1続入2】
    '　機能）
    '　　入力された様式２１の値で様式２１の各表を更新する
    '　引数）
    '　　なし
    '　返値）
    '　　True :成功  False:失敗
    '　機能説明）
    '
    '　備考）
    '
    '----------------------------------------------------------------------------------
    Public Function 基FD021F1続入2() As Boolean

        Dim SQLSTRw As String = ""
        Dim gNENDO As String
        Dim gTCD As String
        Dim gHCD As String

        基FD021F1続入2 = False

        ' Any exception inside is rethrown with the method name put in front of its message. The
        ' result is therefore False only when 入力WK is Nothing; otherwise it is True, or an
        ' exception is thrown.
        Try

            If 入力WK Is Nothing Then
                基FD021F1続入2 = False
                Exit Function
            End If

            SQLSTRw = ""

            ' Each input row lives in the second dimension of 入力WK, and the first index picks the
            ' field.
            For I As Integer = 0 To 入力WK.GetLength(1) - 1

                ' Stops at the first row whose field 0 is Nothing or empty, so no row after a
                ' blank one is ever applied.
                If (入力WK(0, I) Is Nothing) OrElse (入力WK(0, I) = "") Then 'KCSVの認証は〔入力WK(0,I) = 認証〕とすること
                    Exit For
                End If

                ' Field 21 must be at least eight characters in yyyymmdd form, otherwise Substring
                ' throws. For example "20170401" becomes the literal '2017/04/01' used in every
                ' WHERE clause below.
                gNENDO = 入力WK(21, I)
                Dim SNENDO As String = (gNENDO.Substring(0, 4) & "/" & gNENDO.Substring(4, 2) & "/" & gNENDO.Substring(6, 2)).Replace("'", "''")
                gTCD = 入力WK(22, I)
                gHCD = 入力WK(23, I)

                '１Ｆ様式
                If (入力WK(25, I) = "1F5") And _
                    (入力WK(24, I) = 25 Or 入力WK(24, I) = 26 Or 入力WK(24, I) = 27 Or 入力WK(24, I) = 28 Or 入力WK(24, I) = 29 Or 入力WK(24, I) = 30) And _
                    (ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, I) & " AND TCD = " & 入力WK(22, I) & " AND HCD = " & 入力WK(23, I), 0) = 1) Then

                    ' Reached only for rows of kind "1F5" whose field 24 is 25 through 30 and
                    ' whose CONTL entry has SEL = 1. Because the condition uses And rather than
                    ' AndAlso, the CONTL lookup runs for every row. With Option Strict Off, a
                    ' non-numeric field 24 throws InvalidCastException when it is compared with
                    ' the numbers.
                    Dim S1 As String = ""
                    S1 = ""


                    ' S1 is empty before the first SET item and a comma afterwards, so items can
                    ' be added in any combination without producing a leading comma.
                    SQLSTRw = ""
                    SQLSTRw = SQLSTRw & "UPDATE 様式21HF1N"
                    SQLSTRw = SQLSTRw & "   SET "

                    ' Only kind 25 fills 様式21HF1N. It maps fields 2 to 11 onto H011I to H020I and
                    ' field 12 onto H022I, so H021I is never set here.
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H011I = " & 数値リテラル_77(入力WK(2, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H012I = " & 数値リテラル_77(入力WK(3, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H013I = " & 数値リテラル_77(入力WK(4, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H014I = " & 数値リテラル_77(入力WK(5, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H015I = " & 数値リテラル_77(入力WK(6, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H016I = " & 数値リテラル_77(入力WK(7, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H017I = " & 数値リテラル_77(入力WK(8, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H018I = " & 数値リテラル_77(入力WK(9, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H019I = " & 数値リテラル_77(入力WK(10, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H020I = " & 数値リテラル_77(入力WK(11, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 25 Then
                        SQLSTRw = SQLSTRw & S1 & "H022I = " & 数値リテラル_77(入力WK(12, I)) : S1 = ","
                    End If

                    ' 省令8条 is always appended, taken from the CONTL 算定省令 value for this year,
                    ' prefecture and insurer with its quotes doubled. This keeps the SET list of
                    ' this first statement non-empty even when no H0xxI item was added.
                    SQLSTRw = SQLSTRw & S1 & "省令8条 = '" & CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & gNENDO & " AND TCD=" & gTCD & " AND HCD=" & gHCD, 0)).Replace("'", "''") & "'" : S1 = "," '当該、選択した年次、都道府県、保険者で指定する

                    SQLSTRw = SQLSTRw & " WHERE "
                    SQLSTRw = SQLSTRw & "年度 = '" & SNENDO & "'"
                    ' Numeric keys pass through 数値リテラル_77, so "013" is matched as 13.
                    SQLSTRw = SQLSTRw & " AND 都道府県番号 = " & 数値リテラル_77(入力WK(22, I))
                    SQLSTRw = SQLSTRw & " AND 保険者番号 = " & 数値リテラル_77(入力WK(23, I))

                    ' The UPDATE runs only for kind 25. The row count is compared with 1, but the
                    ' result is discarded, so an UPDATE that matches no row is silently accepted.
                    If 入力WK(24, I) = 25 Then
                        If CInt(DBC.ExecuteSql5(SQLSTRw)) = 1 Then
                        End If
                    End If


                    ' 様式21HF12N gets no 省令8条 item. For kinds 25, 27 and 30 its SET list stays
                    ' empty. Kind 26 fills H023I to H026I from fields 4 to 7. Kind 28 fills H053I
                    ' to H060I from fields 4 to 11. Kind 29 fills H063I to H066I from fields 4 to
                    ' 7.
                    S1 = ""
                    SQLSTRw = ""
                    SQLSTRw = SQLSTRw & "UPDATE 様式21HF12N"
                    SQLSTRw = SQLSTRw & "   SET "

                    If 入力WK(24, I) = 26 Then
                        SQLSTRw = SQLSTRw & S1 & "H023I = " & 数値リテラル_77(入力WK(4, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        SQLSTRw = SQLSTRw & S1 & "H024I = " & 数値リテラル_77(入力WK(5, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        SQLSTRw = SQLSTRw & S1 & "H025I = " & 数値リテラル_77(入力WK(6, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 26 Then
                        SQLSTRw = SQLSTRw & S1 & "H026I = " & 数値リテラル_77(入力WK(7, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H053I = " & 数値リテラル_77(入力WK(4, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H054I = " & 数値リテラル_77(入力WK(5, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H055I = " & 数値リテラル_77(入力WK(6, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H056I = " & 数値リテラル_77(入力WK(7, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H057I = " & 数値リテラル_77(入力WK(8, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H058I = " & 数値リテラル_77(入力WK(9, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H059I = " & 数値リテラル_77(入力WK(10, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 28 Then
                        SQLSTRw = SQLSTRw & S1 & "H060I = " & 数値リテラル_77(入力WK(11, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        SQLSTRw = SQLSTRw & S1 & "H063I = " & 数値リテラル_77(入力WK(4, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        SQLSTRw = SQLSTRw & S1 & "H064I = " & 数値リテラル_77(入力WK(5, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        SQLSTRw = SQLSTRw & S1 & "H065I = " & 数値リテラル_77(入力WK(6, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 29 Then
                        SQLSTRw = SQLSTRw & S1 & "H066I = " & 数値リテラル_77(入力WK(7, I)) : S1 = ","
                    End If

                    SQLSTRw = SQLSTRw & " WHERE "
                    SQLSTRw = SQLSTRw & "年度 = '" & SNENDO & "'"
                    SQLSTRw = SQLSTRw & " AND 都道府県番号 = " & 数値リテラル_77(入力WK(22, I))
                    SQLSTRw = SQLSTRw & " AND 保険者番号 = " & 数値リテラル_77(入力WK(23, I))

                    ' This guard keeps the statement with an empty SET list (kinds 25, 27 and 30)
                    ' from ever being sent to the database.
                    If 入力WK(24, I) = 26 Or 入力WK(24, I) = 28 Or 入力WK(24, I) = 29 Then
                        If CInt(DBC.ExecuteSql5(SQLSTRw)) = 1 Then
                        End If
                    End If

                    ' 様式21HF13N is written only by kind 27, which fills H093I to H096I from fields
                    ' 4 to 7, and by kind 30, which fills H113I to H116I from the same fields.
                    S1 = ""
                    SQLSTRw = ""
                    SQLSTRw = SQLSTRw & "UPDATE 様式21HF13N"
                    SQLSTRw = SQLSTRw & "   SET "

                    If 入力WK(24, I) = 27 Then
                        SQLSTRw = SQLSTRw & S1 & "H093I = " & 数値リテラル_77(入力WK(4, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        SQLSTRw = SQLSTRw & S1 & "H094I = " & 数値リテラル_77(入力WK(5, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        SQLSTRw = SQLSTRw & S1 & "H095I = " & 数値リテラル_77(入力WK(6, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 27 Then
                        SQLSTRw = SQLSTRw & S1 & "H096I = " & 数値リテラル_77(入力WK(7, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQLSTRw = SQLSTRw & S1 & "H113I = " & 数値リテラル_77(入力WK(4, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQLSTRw = SQLSTRw & S1 & "H114I = " & 数値リテラル_77(入力WK(5, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQLSTRw = SQLSTRw & S1 & "H115I = " & 数値リテラル_77(入力WK(6, I)) : S1 = ","
                    End If
                    If 入力WK(24, I) = 30 Then
                        SQLSTRw = SQLSTRw & S1 & "H116I = " & 数値リテラル_77(入力WK(7, I)) : S1 = ","
                    End If

                    SQLSTRw = SQLSTRw & " WHERE "
                    SQLSTRw = SQLSTRw & "年度 = '" & SNENDO & "'"
                    SQLSTRw = SQLSTRw & " AND 都道府県番号 = " & 数値リテラル_77(入力WK(22, I))
                    SQLSTRw = SQLSTRw & " AND 保険者番号 = " & 数値リテラル_77(入力WK(23, I))

                    ' As above, the statement is sent only when kind 27 or 30 put at least one
                    ' item into SET.
                    If 入力WK(24, I) = 27 Or 入力WK(24, I) = 30 Then
                        If CInt(DBC.ExecuteSql5(SQLSTRw)) = 1 Then
                        End If
                    End If

                End If

            Next

        Catch ex As Exception
            ' UPDATEs already sent for earlier rows are not rolled back by this method when a
            ' later row fails.
            Throw New Exception("基FD021F1続入2 " & ex.Message, ex)
        End Try

        基FD021F1続入2 = True
        Exit Function

    End Function

    '----------------------------------------------------------------------------------
    '【基FD021F1続削】
    '　機能）
    '　　該当する保険者の様式２１HF1Nを削除する
    '　引数）
    '　　なし
    '　返値）
    '　　True :成功  False:失敗
    '　機能説明）
    '
    '　備考）
    '
    '----------------------------------------------------------------------------------
    Public Function 基FD021F1続削() As Boolean

        Dim SQLSTRw As String = ""
        Dim gNENDO As String

        基FD021F1続削 = False

        Try

            SQLSTRw = ""

            ' Walks the CONTL rows in the second dimension and stops at the first row whose field
            ' 0 is empty.
            For I As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, I) = "" Then Exit For

                ' Deletes rows only for entries with flag field 106 = 1 and field 16 = 0.
                ' 基FD021F1続前 inserts for the same flag 106 when field 16 = 1.
                If CONTL(106, I) = 1 And CONTL(16, I) = 0 Then '該当

                    gNENDO = CONTL(1, I)

                    ' The parsed Date is turned back into a String through VB's conversion using
                    ' the current culture's short date. The year literal therefore follows the
                    ' machine's date format rather than a fixed yyyy/MM/dd.
                    Dim SNENDO As String = DateTime.Parse(gNENDO.Substring(0, 4) & "/" & gNENDO.Substring(4, 2) & "/" & gNENDO.Substring(6, 2))

                    SQLSTRw = ""
                    SQLSTRw = SQLSTRw & "DELETE FROM 様式21HF1N"
                    SQLSTRw = SQLSTRw & " WHERE "
                    SQLSTRw = SQLSTRw & "年度 = '" & SNENDO & "'"
                    ' Prefecture and insurer numbers come from CONTL as they stand, without
                    ' numeric normalisation.
                    SQLSTRw = SQLSTRw & " AND 都道府県番号 = " & CONTL(2, I)
                    SQLSTRw = SQLSTRw & " AND 保険者番号 = " & CONTL(3, I)

                    ' The DELETE count is not used, so an entry with no matching row is not
                    ' reported.
                    If CInt(DBC.ExecuteSql5(SQLSTRw)) = 1 Then
                    End If

                End If

            Next

            基FD021F1続削 = True

        Catch ex As Exception
            ' True is set only after every CONTL row has been processed. A failure on any row
            ' surfaces as a wrapped exception, and the deletes already done remain.
            Throw New Exception("基FD021F1続削 " & ex.Message, ex)
        End Try

    End Function

    '----------------------------------------------------------------------------------
    '【基FD021F1続前】
    '　機能）
    '　　新規の保険者について様式２１HF1Nに空の行を追加する
    '　引数）
    '　　in　年度
    '　　in　都道府県番号
    '　返値）
    '　　True :成功  False:失敗
    '　機能説明）
    '
    '　備考）
    '
    '----------------------------------------------------------------------------------
    Public Function 基FD021F1続前(ByVal gﾈﾝﾄﾞ As String, _
                                 ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQLSTRw As String = ""

        基FD021F1続前 = False

        Try

            SQLSTRw = ""

            For I As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, I) = "" Then Exit For

                ' The prefecture argument is normalised through Val and "00", so "1" matches a
                ' CONTL field 2 of "01". Because And does not short-circuit, Decimal.Parse and the
                ' Exist query on 様式21HF1N run for every CONTL row, and a non-numeric insurer
                ' number in field 3 throws.
                If (CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")) _
                    And Exist(2, Decimal.Parse(CONTL(3, I)), "様式21HF1N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, I)) _
                    And CONTL(106, I) = 1 And CONTL(16, I) = 1 Then '該当で新規

                    ' The column list and the value list must stay the same length. Year,
                    ' prefecture and insurer are followed by ten empty strings: nine for H01001 to
                    ' H01009 and one for 省令8条.
                    SQLSTRw = ""
                    SQLSTRw = SQLSTRw & "Insert Into 様式21HF1N"
                    SQLSTRw = SQLSTRw & "  ("
                    SQLSTRw = SQLSTRw & "年度"
                    SQLSTRw = SQLSTRw & ",都道府県番号"
                    SQLSTRw = SQLSTRw & ",保険者番号"
                    SQLSTRw = SQLSTRw & ",H01001"
                    SQLSTRw = SQLSTRw & ",H01002"
                    SQLSTRw = SQLSTRw & ",H01003"
                    SQLSTRw = SQLSTRw & ",H01004"
                    SQLSTRw = SQLSTRw & ",H01005"
                    SQLSTRw = SQLSTRw & ",H01006"
                    SQLSTRw = SQLSTRw & ",H01007"
                    SQLSTRw = SQLSTRw & ",H01008"
                    SQLSTRw = SQLSTRw & ",H01009"
                    SQLSTRw = SQLSTRw & ",省令8条"
                    SQLSTRw = SQLSTRw & ") Values  ("
                    ' A blank year is inserted as SQL null; any other year is quoted as given.
                    SQLSTRw = SQLSTRw & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    SQLSTRw = SQLSTRw & "," & CONTL(2, I)
                    SQLSTRw = SQLSTRw & "," & CONTL(3, I)
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ",''"
                    SQLSTRw = SQLSTRw & ")"

                    ' The insert count is ignored, so a rejected insert only surfaces if the call
                    ' throws.
                    If CInt(DBC.ExecuteSql5(SQLSTRw)) = 1 Then
                    End If

                End If

            Next

            基FD021F1続前 = True

        Catch ex As Exception
            Throw New Exception("基FD021F1続前 " & ex.Message, ex)
        End Try

    End Function

End Class
