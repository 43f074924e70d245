Imports System.Data.SqlClient
Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Copies entered values from 入力WK back into the form tables, one UPDATE per qualifying row.
    ''' Rows run along the second dimension. Column 24 holds a section code and column 25 its
    ''' prefix, so prefix "2F5" with code 28 is the record code 2F528 that 基FD022F1続16 writes.
    ''' Returns False only when 入力WK is Nothing; otherwise it returns True, and any failure is
    ''' rethrown with the method name in front.
    ''' </summary>
    Function 基FD022F1続入2() As Boolean
        Dim wret As Boolean : wret = False
        Try
            If 入力WK Is Nothing Then
                基FD022F1続入2 = False
                Exit Function
            End If
            Dim SQL As String : SQL = ""
            ' GetLength(1) is the row count. The first row with an empty column 0 ends the scan,
            ' so rows after a gap are not processed.
            For ii As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, ii) Is Nothing OrElse 入力WK(0, ii) = "" Then
                    Exit For
                End If
                ' Column 21 must hold at least eight characters in yyyyMMdd order. For example,
                ' "20190401" becomes "2019/04/01", the form matched against 年度 below. A shorter
                ' value throws and is rethrown by the Catch.
                Dim wNen As String = 入力WK(21, ii)
                Dim wNendo As String = wNen.Substring(0, 4) & "/" _
                                     & wNen.Substring(4, 2) & "/" _
                                     & wNen.Substring(6, 2)
                Dim TCD As String = 入力WK(22, ii)
                Dim HCD As String = 入力WK(23, ii)

                ' Only codes 25 to 30 under prefix "2F5" are written, and only when the ワーク参照2
                ' lookup of CONTL's SEL for the row's year, prefecture and insurer returns 1.
                ' Because And does not short-circuit, that lookup runs for every row, even when
                ' the prefix or code already fails.
                If 入力WK(25, ii) = "2F5" And _
                   (入力WK(24, ii) = 25 Or 入力WK(24, ii) = 26 Or 入力WK(24, ii) = 27 Or 入力WK(24, ii) = 28 Or 入力WK(24, ii) = 29 Or 入力WK(24, ii) = 30) And _
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ii) & " AND TCD = " & 入力WK(22, ii) & " AND HCD = " & 入力WK(23, ii), 0) = 1 Then

                    ' wHead is empty before the first assignment and "," after it, so the SET list
                    ' comes out comma-separated whatever subset of columns is added.
                    Dim wHead As String = ""
                    wHead = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式22HF1N"
                    SQL = SQL & "   SET "
                    ' Code 25 maps input columns 2 to 12 onto H011I to H020I and then H022I. H021I
                    ' is not set here.
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H011I = " & SQL数値_115(入力WK(2, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H012I = " & SQL数値_115(入力WK(3, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H013I = " & SQL数値_115(入力WK(4, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H014I = " & SQL数値_115(入力WK(5, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H015I = " & SQL数値_115(入力WK(6, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H016I = " & SQL数値_115(入力WK(7, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H017I = " & SQL数値_115(入力WK(8, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H018I = " & SQL数値_115(入力WK(9, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H019I = " & SQL数値_115(入力WK(10, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H020I = " & SQL数値_115(入力WK(11, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 25 Then
                        SQL = SQL & wHead & "H022I = " & SQL数値_115(入力WK(12, ii))
                        wHead = ","
                    End If
                    ' 省令8条 is appended for every code, taken from CONTL's 算定省令 for the raw
                    ' eight-digit year, so this SET list is never empty. The statement still runs
                    ' only for code 25.
                    SQL = SQL & wHead & "省令8条 = '" & SQL文字_115(ワーク参照2("CONTL", "算定省令", "NENDO=" & wNen & " AND TCD=" & TCD & " AND HCD=" & HCD, 0)) & "'"
                    wHead = ","
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & SQL文字_115(wNendo) & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_115(入力WK(22, ii))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_115(入力WK(23, ii))
                    If 入力WK(24, ii) = 25 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                    ' The same steps repeat for 様式22HF12N, all starting at input column 4: code 26
                    ' sets H023I–H026I, code 28 sets H053I–H060I and code 29 sets H063I–H066I. For
                    ' any other code this SET list stays empty, which is why execution is guarded
                    ' by the same codes.
                    wHead = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式22HF12N"
                    SQL = SQL & "   SET "
                    If 入力WK(24, ii) = 26 Then
                        SQL = SQL & wHead & "H023I = " & SQL数値_115(入力WK(4, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 26 Then
                        SQL = SQL & wHead & "H024I = " & SQL数値_115(入力WK(5, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 26 Then
                        SQL = SQL & wHead & "H025I = " & SQL数値_115(入力WK(6, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 26 Then
                        SQL = SQL & wHead & "H026I = " & SQL数値_115(入力WK(7, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H053I = " & SQL数値_115(入力WK(4, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H054I = " & SQL数値_115(入力WK(5, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H055I = " & SQL数値_115(入力WK(6, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H056I = " & SQL数値_115(入力WK(7, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H057I = " & SQL数値_115(入力WK(8, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H058I = " & SQL数値_115(入力WK(9, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H059I = " & SQL数値_115(入力WK(10, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 28 Then
                        SQL = SQL & wHead & "H060I = " & SQL数値_115(入力WK(11, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 29 Then
                        SQL = SQL & wHead & "H063I = " & SQL数値_115(入力WK(4, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 29 Then
                        SQL = SQL & wHead & "H064I = " & SQL数値_115(入力WK(5, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 29 Then
                        SQL = SQL & wHead & "H065I = " & SQL数値_115(入力WK(6, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 29 Then
                        SQL = SQL & wHead & "H066I = " & SQL数値_115(入力WK(7, ii))
                        wHead = ","
                    End If
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & SQL文字_115(wNendo) & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_115(入力WK(22, ii))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_115(入力WK(23, ii))
                    ' The code 28 and 29 columns written here are the ones 基FD022F1続16 and
                    ' 基FD022F1続17 read back for output.
                    If 入力WK(24, ii) = 26 Or 入力WK(24, ii) = 28 Or 入力WK(24, ii) = 29 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                    ' 様式22HF13N takes code 27 into H093I–H096I and code 30 into H113I–H116I. The
                    ' code 30 columns are what 基FD022F1続18 exports.
                    wHead = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式22HF13N"
                    SQL = SQL & "   SET "
                    If 入力WK(24, ii) = 27 Then
                        SQL = SQL & wHead & "H093I = " & SQL数値_115(入力WK(4, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 27 Then
                        SQL = SQL & wHead & "H094I = " & SQL数値_115(入力WK(5, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 27 Then
                        SQL = SQL & wHead & "H095I = " & SQL数値_115(入力WK(6, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 27 Then
                        SQL = SQL & wHead & "H096I = " & SQL数値_115(入力WK(7, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 30 Then
                        SQL = SQL & wHead & "H113I = " & SQL数値_115(入力WK(4, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 30 Then
                        SQL = SQL & wHead & "H114I = " & SQL数値_115(入力WK(5, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 30 Then
                        SQL = SQL & wHead & "H115I = " & SQL数値_115(入力WK(6, ii))
                        wHead = ","
                    End If
                    If 入力WK(24, ii) = 30 Then
                        SQL = SQL & wHead & "H116I = " & SQL数値_115(入力WK(7, ii))
                        wHead = ","
                    End If
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & SQL文字_115(wNendo) & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_115(入力WK(22, ii))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_115(入力WK(23, ii))
                    If 入力WK(24, ii) = 27 Or 入力WK(24, ii) = 30 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD022F1続入2 " & ex.Message, ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Deletes the 様式22HF1N row of each CONTL entry whose column 106 is 1 and column 24 is 0, keyed
    ''' by year, prefecture and insurer. Scanning stops at the first entry with an empty column 0.
    ''' It returns True once all deletes have run, and any failure is rethrown with the method name
    ''' in front.
    ''' </summary>
    Function 基FD022F1続削() As Boolean
        Dim wret As Boolean : wret = False
        Try
            Dim SQL As String : SQL = ""
            For ii As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ii) = "" Then
                    Exit For
                End If
                If CONTL(106, ii) = 1 And CONTL(24, ii) = 0 Then
                    Dim wNen As String = CONTL(1, ii)
                    ' The eight-digit year in column 1 is parsed to a Date and then turned back
                    ' into text by implicit conversion, so the literal follows the current
                    ' culture's date format. It does not go through SQL文字_115.
                    Dim wNendo As String = DateTime.Parse(wNen.Substring(0, 4) & "/" _
                                                        & wNen.Substring(4, 2) & "/" _
                                                        & wNen.Substring(6, 2))

                    SQL = ""
                    SQL = SQL & "DELETE FROM 様式22HF1N"
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & wNendo & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_115(CONTL(2, ii))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_115(CONTL(3, ii))
                    DBC.ExecuteSql5(SQL)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F1続削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a blank 様式22HF1N row for each CONTL entry of the given prefecture whose column 106
    ''' is 1 and column 24 is 1. This is the counterpart of the column 24 = 0 entries that
    ''' 基FD022F1続削 deletes.
    ''' </summary>
    Function 基FD022F1続前(gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim wret As Boolean : wret = False
        Try
            Dim SQL As String : SQL = ""
            For ii As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ii) = "" Then
                    Exit For
                End If

                ' The prefecture argument is normalised through Val and "00", so "1" and "01" both
                ' match a CONTL value of "01". With non-short-circuit And, Decimal.Parse on column
                ' 3 runs for every scanned entry, so a non-numeric insurer number in any entry
                ' throws, even when its prefecture differs. The insert happens only when Exist
                ' also returns True.
                If CONTL(2, ii) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And _
                        Exist(2, Decimal.Parse(CONTL(3, ii)), "様式22HF1N", "保険者番号", "年度 = '" & SQL文字_115(gﾈﾝﾄﾞ) & "' AND 都道府県番号 = " & CONTL(2, ii)) And _
                        CONTL(106, ii) = 1 And CONTL(24, ii) = 1 Then
                    SQL = ""
                    SQL = SQL & "Insert Into 様式22HF1N"
                    SQL = SQL & "  ("
                    SQL = SQL & "年度"
                    SQL = SQL & ",都道府県番号"
                    SQL = SQL & ",保険者番号"
                    SQL = SQL & ",H01001"
                    SQL = SQL & ",H01002"
                    SQL = SQL & ",H01003"
                    SQL = SQL & ",H01004"
                    SQL = SQL & ",H01005"
                    SQL = SQL & ",H01006"
                    SQL = SQL & ",H01007"
                    SQL = SQL & ",H01008"
                    SQL = SQL & ",H01009"
                    SQL = SQL & ",省令8条"
                    SQL = SQL & ") Values  ("
                    ' A blank year is written as SQL null rather than an empty string. The nine
                    ' H01 columns and 省令8条 all start as empty strings.
                    SQL = SQL & If(gﾈﾝﾄﾞ.Trim() = "", "null", "'" & SQL文字_115(gﾈﾝﾄﾞ) & "'")
                    SQL = SQL & "," & SQL数値_115(CONTL(2, ii))
                    SQL = SQL & "," & SQL数値_115(CONTL(3, ii))
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ",''"
                    SQL = SQL & ")"
                    DBC.ExecuteSql5(SQL)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F1続前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Accepts only plain decimal text in the invariant culture: an optional sign, a decimal point
    ''' and surrounding spaces. For example, " -12.5 " returns "-12.5", unchanged apart from
    ''' trimming. "1,000", "1e3", an empty string and Nothing all throw FormatException. The result
    ''' is placed in SQL without quotes, so the check limits unquoted values to numeric text.
    ''' </summary>
    Private Shared Function SQL数値_115(value As String) As String
        Dim d As Decimal
        If value IsNot Nothing AndAlso Decimal.TryParse(value, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, d) Then
            Return value.Trim()
        End If
        Throw New FormatException("数値ではありません: " & value)
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal: "O'K" becomes
    ''' "O''K". Nothing gives an empty string, and callers add the surrounding quotes.
    ''' </summary>
    Private Shared Function SQL文字_115(value As Object) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.ToString().Replace("'", "''")
    End Function


End Class
