' Copies figures from the shared two-dimensional work array 様式24HF012WK into the table 様式24HF012N,
' one UPDATE statement per record in the array. 基024F12続国入 walks the records until the first one
' with an empty key. Each record must pass a CONTL lookup through ワーク参照2 and a check on its own
' flag field. For each record that qualifies, it builds an UPDATE from fixed field positions and
' runs it through DBC.ExecuteSql5. Key values pass through 数値リテラル_185 before they are placed in
' SQL text. If the array is Nothing, nothing is read or written.
Option Explicit On
Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when the work array is Nothing. Otherwise it returns True once the loop
    ''' ends, even if no record qualified. Failures in date parsing, conversions, the lookup or the
    ''' SQL reach the caller as exceptions, never as False. pﾈﾝﾄﾞ is used two ways: parsed as a date
    ''' for the CONTL lookup, and as raw text for the 年度 match.
    ''' </summary>
    Function 基024F12続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        Dim 規定 As Object = Nothing
        Dim pCond As String = ""
        Dim pﾌｫﾙﾀﾞPATH As String = ""
        Dim pFILE As String = ""
        基024F12続国入 = False
        Try
            If 様式24HF012WK Is Nothing Then Return 基024F12続国入

            Dim s_we As String = ""
            Dim sWORK As String = ""
            Dim i As Integer = 0

            ' The array is indexed (field, record), so dimension 1 counts records. Field 1 is
            ' matched against 都道府県番号, field 2 against 保険者番号, and field 3 holds the flag tested
            ' below.
            For ix As Integer = 0 To 様式24HF012WK.GetLength(1) - 1

                If 様式24HF012WK(0, ix) Is Nothing Then Exit For
                ' The scan stops at the first record whose key cell is missing or empty, so
                ' records after such a gap are never processed.
                If 様式24HF012WK(1, ix) = "" Then Exit For
                If 様式24HF012WK(0, ix) Is Nothing Then Exit For

                ' i always equals ix here. The SET values are read through i, so they come from
                ' the same record as the keys.
                i = ix

                ' A record qualifies only when the CONTL lookup for this year and its TCD/HCD keys
                ' returns 1 and field 3 equals 2. VB's And evaluates both operands, so CDbl on
                ' field 3 still runs when the lookup fails, and non-numeric text there throws.
                ' Example: keys "13" and "130001" give TCD=13 AND HCD=130001, with NENDO set to
                ' the parsed year reformatted as yyyyMMdd.
                If (CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & System.DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 数値リテラル_185(様式24HF012WK(1, ix)) & " AND HCD=" & 数値リテラル_185(様式24HF012WK(2, ix)), 0)) = 1 And CDbl(様式24HF012WK(3, ix)) = 2) Then
                    sWORK = ""
                    Dim s_st As String = ""
                    Dim s_et As String = ""

                    s_st = ""
                    s_we = ""
                    ' s_st is empty before the first assignment, so the SET list has no leading
                    ' comma; every later column is prefixed with ",".
                    sWORK += "UPDATE 様式24HF012N"
                    sWORK += "   SET "
                    ' Val takes the leading numeric part of the cell, so blank or non-numeric
                    ' figures become 0 instead of failing; Val("12abc") gives 12. The suffix-01
                    ' columns read fields 16–19, 28–35 and 37–40, leaving field 36 unused.
                    sWORK += s_st & "H02301 = " & Val(様式24HF012WK(16, i))
                    s_st = ","
                    sWORK += s_st & "H02401 = " & Val(様式24HF012WK(17, i))
                    s_st = ","
                    sWORK += s_st & "H02501 = " & Val(様式24HF012WK(18, i))
                    s_st = ","
                    sWORK += s_st & "H02601 = " & Val(様式24HF012WK(19, i))
                    s_st = ","
                    sWORK += s_st & "H05301 = " & Val(様式24HF012WK(28, i))
                    s_st = ","
                    sWORK += s_st & "H05401 = " & Val(様式24HF012WK(29, i))
                    s_st = ","
                    sWORK += s_st & "H05501 = " & Val(様式24HF012WK(30, i))
                    s_st = ","
                    sWORK += s_st & "H05601 = " & Val(様式24HF012WK(31, i))
                    s_st = ","
                    sWORK += s_st & "H05701 = " & Val(様式24HF012WK(32, i))
                    s_st = ","
                    sWORK += s_st & "H05801 = " & Val(様式24HF012WK(33, i))
                    s_st = ","
                    sWORK += s_st & "H05901 = " & Val(様式24HF012WK(34, i))
                    s_st = ","
                    sWORK += s_st & "H06001 = " & Val(様式24HF012WK(35, i))
                    s_st = ","
                    sWORK += s_st & "H06301 = " & Val(様式24HF012WK(37, i))
                    s_st = ","
                    sWORK += s_st & "H06401 = " & Val(様式24HF012WK(38, i))
                    s_st = ","
                    sWORK += s_st & "H06501 = " & Val(様式24HF012WK(39, i))
                    s_st = ","
                    sWORK += s_st & "H06601 = " & Val(様式24HF012WK(40, i))
                    s_st = ","
                    ' The suffix-02 columns repeat that layout shifted by 45 fields: H02302 reads
                    ' 61 = 16 + 45, and H06602 reads 85 = 40 + 45.
                    sWORK += s_st & "H02302 = " & Val(様式24HF012WK(61, i))
                    s_st = ","
                    sWORK += s_st & "H02402 = " & Val(様式24HF012WK(62, i))
                    s_st = ","
                    sWORK += s_st & "H02502 = " & Val(様式24HF012WK(63, i))
                    s_st = ","
                    sWORK += s_st & "H02602 = " & Val(様式24HF012WK(64, i))
                    s_st = ","
                    sWORK += s_st & "H05302 = " & Val(様式24HF012WK(73, i))
                    s_st = ","
                    sWORK += s_st & "H05402 = " & Val(様式24HF012WK(74, i))
                    s_st = ","
                    sWORK += s_st & "H05502 = " & Val(様式24HF012WK(75, i))
                    s_st = ","
                    sWORK += s_st & "H05602 = " & Val(様式24HF012WK(76, i))
                    s_st = ","
                    sWORK += s_st & "H05702 = " & Val(様式24HF012WK(77, i))
                    s_st = ","
                    sWORK += s_st & "H05802 = " & Val(様式24HF012WK(78, i))
                    s_st = ","
                    sWORK += s_st & "H05902 = " & Val(様式24HF012WK(79, i))
                    s_st = ","
                    sWORK += s_st & "H06002 = " & Val(様式24HF012WK(80, i))
                    s_st = ","
                    sWORK += s_st & "H06302 = " & Val(様式24HF012WK(82, i))
                    s_st = ","
                    sWORK += s_st & "H06402 = " & Val(様式24HF012WK(83, i))
                    s_st = ","
                    sWORK += s_st & "H06502 = " & Val(様式24HF012WK(84, i))
                    s_st = ","
                    sWORK += s_st & "H06602 = " & Val(様式24HF012WK(85, i))
                    s_st = ","
                    ' The suffix-03 columns use a shift of 90: H02303 reads 106 = 16 + 90.
                    sWORK += s_st & "H02303 = " & Val(様式24HF012WK(106, i))
                    s_st = ","
                    sWORK += s_st & "H02403 = " & Val(様式24HF012WK(107, i))
                    s_st = ","
                    sWORK += s_st & "H02503 = " & Val(様式24HF012WK(108, i))
                    s_st = ","
                    sWORK += s_st & "H02603 = " & Val(様式24HF012WK(109, i))
                    s_st = ","
                    sWORK += s_st & "H05303 = " & Val(様式24HF012WK(118, i))
                    s_st = ","
                    sWORK += s_st & "H05403 = " & Val(様式24HF012WK(119, i))
                    s_st = ","
                    sWORK += s_st & "H05503 = " & Val(様式24HF012WK(120, i))
                    s_st = ","
                    sWORK += s_st & "H05603 = " & Val(様式24HF012WK(121, i))
                    s_st = ","
                    sWORK += s_st & "H05703 = " & Val(様式24HF012WK(122, i))
                    s_st = ","
                    sWORK += s_st & "H05803 = " & Val(様式24HF012WK(123, i))
                    s_st = ","
                    sWORK += s_st & "H05903 = " & Val(様式24HF012WK(124, i))
                    s_st = ","
                    sWORK += s_st & "H06003 = " & Val(様式24HF012WK(125, i))
                    s_st = ","
                    sWORK += s_st & "H06303 = " & Val(様式24HF012WK(127, i))
                    s_st = ","
                    sWORK += s_st & "H06403 = " & Val(様式24HF012WK(128, i))
                    s_st = ","
                    sWORK += s_st & "H06503 = " & Val(様式24HF012WK(129, i))
                    s_st = ","
                    sWORK += s_st & "H06603 = " & Val(様式24HF012WK(130, i))
                    s_st = ","
                    ' The suffix-04 columns use a shift of 135: H02304 reads 151 = 16 + 135.
                    sWORK += s_st & "H02304 = " & Val(様式24HF012WK(151, i))
                    s_st = ","
                    sWORK += s_st & "H02404 = " & Val(様式24HF012WK(152, i))
                    s_st = ","
                    sWORK += s_st & "H02504 = " & Val(様式24HF012WK(153, i))
                    s_st = ","
                    sWORK += s_st & "H02604 = " & Val(様式24HF012WK(154, i))
                    s_st = ","
                    sWORK += s_st & "H05304 = " & Val(様式24HF012WK(163, i))
                    s_st = ","
                    sWORK += s_st & "H05404 = " & Val(様式24HF012WK(164, i))
                    s_st = ","
                    sWORK += s_st & "H05504 = " & Val(様式24HF012WK(165, i))
                    s_st = ","
                    sWORK += s_st & "H05604 = " & Val(様式24HF012WK(166, i))
                    s_st = ","
                    sWORK += s_st & "H05704 = " & Val(様式24HF012WK(167, i))
                    s_st = ","
                    sWORK += s_st & "H05804 = " & Val(様式24HF012WK(168, i))
                    s_st = ","
                    sWORK += s_st & "H05904 = " & Val(様式24HF012WK(169, i))
                    s_st = ","
                    sWORK += s_st & "H06004 = " & Val(様式24HF012WK(170, i))
                    s_st = ","
                    sWORK += s_st & "H06304 = " & Val(様式24HF012WK(172, i))
                    s_st = ","
                    sWORK += s_st & "H06404 = " & Val(様式24HF012WK(173, i))
                    s_st = ","
                    sWORK += s_st & "H06504 = " & Val(様式24HF012WK(174, i))
                    s_st = ","
                    sWORK += s_st & "H06604 = " & Val(様式24HF012WK(175, i))
                    s_st = ","
                    sWORK += s_st & "H023I = " & Val(様式24HF012WK(195, i))
                    s_st = ","
                    sWORK += s_st & "H024I = " & Val(様式24HF012WK(196, i))
                    s_st = ","
                    sWORK += s_st & "H025I = " & Val(様式24HF012WK(197, i))
                    s_st = ","
                    sWORK += s_st & "H026I = " & Val(様式24HF012WK(198, i))
                    s_st = ","
                    sWORK += s_st & "H053I = " & Val(様式24HF012WK(207, i))
                    s_st = ","
                    sWORK += s_st & "H054I = " & Val(様式24HF012WK(208, i))
                    s_st = ","
                    sWORK += s_st & "H055I = " & Val(様式24HF012WK(209, i))
                    s_st = ","
                    sWORK += s_st & "H056I = " & Val(様式24HF012WK(210, i))
                    s_st = ","
                    sWORK += s_st & "H057I = " & Val(様式24HF012WK(211, i))
                    s_st = ","
                    sWORK += s_st & "H058I = " & Val(様式24HF012WK(212, i))
                    s_st = ","
                    sWORK += s_st & "H059I = " & Val(様式24HF012WK(213, i))
                    s_st = ","
                    sWORK += s_st & "H060I = " & Val(様式24HF012WK(214, i))
                    s_st = ","
                    sWORK += s_st & "H063I = " & Val(様式24HF012WK(215, i))
                    s_st = ","
                    sWORK += s_st & "H064I = " & Val(様式24HF012WK(216, i))
                    s_st = ","
                    sWORK += s_st & "H065I = " & Val(様式24HF012WK(217, i))
                    s_st = ","
                    sWORK += s_st & "H066I = " & Val(様式24HF012WK(218, i))
                    s_st = ","
                    sWORK += " WHERE "
                    ' The year is compared as text. Single quotes are doubled so an apostrophe
                    ' stays inside the literal. This uses the caller's string as given, not the
                    ' yyyyMMdd form used in the CONTL lookup.
                    sWORK += "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The key fields go through 数値リテラル_185, so a non-numeric prefecture or insurer
                    ' number throws rather than producing broken SQL.
                    sWORK += " AND 都道府県番号 = " & 数値リテラル_185(様式24HF012WK(1, i))
                    ' Together with 年度, these two keys select the rows. A record with no matching
                    ' row yields an UPDATE that changes nothing, and the loop moves on.
                    sWORK += " AND 保険者番号 = " & 数値リテラル_185(様式24HF012WK(2, i))
                    '500列超対応
                    Dim iRet As Integer = DBC.ExecuteSql5(sWORK)
                End If

            Next

            Return True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException. Callers can see which step failed, and the original stack trace
            ' stays on the inner exception.
            Throw New Exception("基024F12続国入 " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' CDec parses the text as a Decimal. Invariant formatting then always writes "." as the
    ''' separator with no grouping, so the result is a bare numeric literal; "0130" becomes "130".
    ''' Decimal keeps trailing zeros in its scale, so "13.50" stays "13.50". Empty or non-numeric
    ''' text throws instead of reaching the SQL.
    ''' </summary>
    Private Shared Function 数値リテラル_185(ByVal v As String) As String
        Return CDec(v).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
