Option Explicit On

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Keeps the 様式23HF012 and 様式23HF012N key rows in step with the CONTL flag items, and writes
    ''' keyed-in values from 入力WK into 様式23HF01 and 様式23HF012. A CONTL row with item 106 equal to 1
    ''' gets a key row inserted when item 28 (for 様式23HF012) or item 32 (for 様式23HF012N) is 1. It
    ''' has its rows deleted when that item is 0; the 様式23HF012 delete is 基FD023F12削. The inserts
    ''' must run before 基FD023F1入1, because its UPDATE statements change only rows that already
    ''' exist. Each method throws on failure with its name added to the message, and statements
    ''' already run stay applied.
    ''' </summary>
    Public Function 基FD023F12前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD023F12前 = False
        Try
            Dim SQLtxt As String = ""
            Dim rtn As Integer
            ' Rows are read along the second index of CONTL up to the first one whose item 0 is
            ' empty, so rows after that gap are never looked at.
            For X = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, X) = "" Then Exit For
                ' The terms are joined with And rather than AndAlso, so Exist and Decimal.Parse
                ' run for every row, even one whose prefecture does not match, and a non-numeric
                ' item 3 throws. Item 2 is compared as text with the parameter padded to two
                ' digits, so a parameter of "1" matches only an item 2 of "01".
                If CONTL(2, X) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2,
                          Decimal.Parse(CONTL(3, X)),
                          "様式23HF012",
                          "保険者番号",
                          "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & CONTL(2, X)) And
                        CONTL(106, X) = 1 And
                    CONTL(28, X) = 1 Then
                    SQLtxt = ""
                    SQLtxt = SQLtxt & "Insert Into 様式23HF012"
                    SQLtxt = SQLtxt & "  ("
                    SQLtxt = SQLtxt & "年度"
                    SQLtxt = SQLtxt & ",都道府県番号"
                    SQLtxt = SQLtxt & ",保険者番号"
                    SQLtxt = SQLtxt & ") Values  ("
                    ' A year that is blank after trimming is written as null; otherwise its quotes
                    ' are doubled. Prefecture and insurer go in from CONTL as they stand.
                    SQLtxt = SQLtxt & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    SQLtxt = SQLtxt & "," & CONTL(2, X)
                    SQLtxt = SQLtxt & "," & CONTL(3, X)
                    SQLtxt = SQLtxt & ")"
                    rtn = DBC.ExecuteSql5(SQLtxt)
                End If
            Next
            基FD023F12前 = True
        Catch ex As Exception
            Throw New Exception("基FD023F12前 " + ex.Message, ex)
        End Try
    End Function

    Public Function 基FD023F12続削() As Boolean
        基FD023F12続削 = False
        Try
            Dim SQLtxt As String = ""
            Dim rtn As Integer
            For X = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, X) = "" Then Exit For
                ' Item 106 of 1 with item 32 of 0 marks the 様式23HF012N rows to delete; 基FD023F12続前
                ' inserts for the same rows when item 32 is 1.
                If CONTL(106, X) = 1 And CONTL(32, X) = 0 Then
                    Dim goveryear As String
                    goveryear = CONTL(1, X)
                    ' Item 1 is read as yyyyMMdd, so "20190401" becomes 2019/04/01, and a value
                    ' shorter than eight characters throws. The parsed Date is put into a String,
                    ' so the WHERE literal takes the current culture's date format.
                    Dim gOVDT1 As String = Date.Parse(goveryear.Substring(0, 4) + "/" + goveryear.Substring(4, 2) + "/" + goveryear.Substring(6, 2))
                    SQLtxt = ""
                    SQLtxt = SQLtxt & "DELETE FROM 様式23HF012N"
                    SQLtxt = SQLtxt & " WHERE "
                    SQLtxt = SQLtxt & "年度 = '" & gOVDT1 & "'"
                    ' Unlike 基FD023F12削, prefecture and insurer go into the SQL straight from
                    ' CONTL without Val, so they must already be plain numbers.
                    SQLtxt = SQLtxt & " AND 都道府県番号 = " & CONTL(2, X)
                    SQLtxt = SQLtxt & " AND 保険者番号 = " & CONTL(3, X)
                    rtn = DBC.ExecuteSql5(SQLtxt)
                End If
            Next
            基FD023F12続削 = True
        Catch ex As Exception
            Throw New Exception("基FD023F12続削 " + ex.Message, ex)
        End Try
    End Function

    Public Function 基FD023F12続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD023F12続前 = False
        Try
            Dim SQLtxt As String = ""
            Dim rtn As Integer
            For X = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, X) = "" Then Exit For
                ' This is the same test as in 基FD023F12前, with And still calling Exist for every
                ' row, but it checks 様式23HF012N and uses item 32 in place of item 28.
                If CONTL(2, X) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2,
                          Decimal.Parse(CONTL(3, X)),
                          "様式23HF012N",
                          "保険者番号",
                          "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & CONTL(2, X)) And
                    CONTL(106, X) = 1 And
                    CONTL(32, X) = 1 Then
                    SQLtxt = ""
                    SQLtxt = SQLtxt & "Insert Into 様式23HF012N"
                    SQLtxt = SQLtxt & "  ("
                    SQLtxt = SQLtxt & "年度"
                    SQLtxt = SQLtxt & ",都道府県番号"
                    SQLtxt = SQLtxt & ",保険者番号"
                    SQLtxt = SQLtxt & ") Values  ("
                    SQLtxt = SQLtxt & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    SQLtxt = SQLtxt & "," & CONTL(2, X)
                    SQLtxt = SQLtxt & "," & CONTL(3, X)
                    SQLtxt = SQLtxt & ")"
                    rtn = DBC.ExecuteSql5(SQLtxt)
                End If
            Next
            基FD023F12続前 = True
        Catch ex As Exception
            Throw New Exception("基FD023F12続前 " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when 入力WK is Nothing; any other failure throws. gINDX picks the two-digit
    ''' column suffix, and item 24 of a row decides whether it feeds the gNO1 or the gNO2 columns.
    ''' </summary>
    Public Function 基FD023F1入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer) As Boolean
        基FD023F1入1 = False
        Try
            If 入力WK Is Nothing Then
                基FD023F1入1 = False
                Exit Function
            End If

            Dim SQLText As String = ""
            Dim rtn As Integer
            For X As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, X) Is Nothing Then Exit For
                If 入力WK(0, X) = "" Then Exit For

                Dim goveryear As String
                goveryear = 入力WK(21, X)
                ' Item 21 is turned from yyyyMMdd into "yyyy/MM/dd" text without parsing, so
                ' "20190401" gives "2019/04/01". This runs before the row filter, so every row
                ' before the stop row needs at least eight characters here.
                Dim gOVDT1 As String = goveryear.Substring(0, 4) + "/" + goveryear.Substring(4, 2) + "/" + goveryear.Substring(6, 2)

                ' A row is used only when item 25 is "3F1", item 24 equals gNO1 or gNO2, and
                ' ワーク参照2 returns 1 for the condition built from items 21, 22 and 23. Because of
                ' And, ワーク参照2 is called for every row.
                If 入力WK(25, X) = "3F1" And (入力WK(24, X) = gNO1 Or 入力WK(24, X) = gNO2) And
                ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, X) & " AND TCD = " & 入力WK(22, X) & " AND HCD = " & 入力WK(23, X), 0) = 1 Then
                    Dim strSP As String = ""
                    strSP = ""
                    SQLText = ""
                    SQLText = SQLText & "UPDATE 様式23HF01"
                    SQLText = SQLText & "   SET "
                    ' A gNO1 row sets text column H010 from item 1 and numeric H011 to H022 from
                    ' items 2 to 12; a gNO2 row sets only H041 from item 12. strSP puts a comma
                    ' before each assignment but the first, so with gINDX 3 a gNO2 row gives "SET
                    ' H04103 = …". If gNO1 equals gNO2, a row gets all thirteen.
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H010" & Val(gINDX).ToString("00") & " = '" & 入力WK(1, X).Replace("'", "''") & "'"
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H011" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(2, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H012" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(3, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H013" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(4, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H014" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(5, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H015" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(6, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H016" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(7, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H017" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(8, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H018" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(9, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H019" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(10, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H020" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(11, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO1 Then
                        SQLText = SQLText & strSP & "H022" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(12, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H041" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(12, X))
                        strSP = ","
                    End If

                    SQLText = SQLText & " WHERE "
                    SQLText = SQLText & "年度 = '" & gOVDT1.Replace("'", "''") & "'"
                    ' The keys pass through 数値文字列_142, so a non-numeric prefecture or insurer
                    ' throws instead of reaching the SQL.
                    SQLText = SQLText & " AND 都道府県番号 = " & 数値文字列_142(入力WK(22, X))
                    SQLText = SQLText & " AND 保険者番号 = " & 数値文字列_142(入力WK(23, X))

                    If 入力WK(24, X) = gNO1 Or 入力WK(24, X) = gNO2 Then
                        rtn = DBC.ExecuteSql5(SQLText)
                    End If

                    strSP = ""
                    SQLText = ""
                    ' Only gNO2 rows set 様式23HF012 columns: H053 to H060 from items 4 to 11, which
                    ' 基FD023F102 writes beside H041. For a gNO1 row the SET list stays empty, and
                    ' the check before executing keeps that statement from running.
                    SQLText = SQLText & "UPDATE 様式23HF012"
                    SQLText = SQLText & "   SET "
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H053" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(4, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H054" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(5, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H055" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(6, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H056" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(7, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H057" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(8, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H058" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(9, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H059" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(10, X))
                        strSP = ","
                    End If
                    If 入力WK(24, X) = gNO2 Then
                        SQLText = SQLText & strSP & "H060" & Val(gINDX).ToString("00") & " = " & 数値文字列_142(入力WK(11, X))
                        strSP = ","
                    End If

                    SQLText = SQLText & " WHERE "
                    SQLText = SQLText & "年度 = '" & gOVDT1.Replace("'", "''") & "'"
                    SQLText = SQLText & " AND 都道府県番号 = " & 数値文字列_142(入力WK(22, X))
                    SQLText = SQLText & " AND 保険者番号 = " & 数値文字列_142(入力WK(23, X))

                    If 入力WK(24, X) = gNO2 Then
                        rtn = DBC.ExecuteSql5(SQLText)
                    End If

                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD023F1入1 " + ex.Message, ex)
        End Try
        基FD023F1入1 = True
    End Function

    ''' <summary>
    ''' Parses with the invariant culture, allowing sign, thousands separators, decimal point and
    ''' exponent, and returns the Decimal's invariant text, so " -1,234.5 " becomes "-1234.5". Empty
    ''' or non-numeric text throws, and 基FD023F1入1 wraps that exception with its name.
    ''' </summary>
    Private Function 数値文字列_142(ByVal value As String) As String
        Return Decimal.Parse(value,
                             System.Globalization.NumberStyles.Number Or System.Globalization.NumberStyles.AllowExponent,
                             System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
