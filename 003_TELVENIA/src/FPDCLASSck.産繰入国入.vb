' Writes per-insurer amounts from two-dimensional work arrays into 繰入金額表S. It also keeps a
' per-prefecture total row in 繰入金額計S, keyed by 保険者番号 = 0. 産繰入国入 writes one row per array column:
' it tries an UPDATE and inserts when the returned count is below 1. F産繰入計1 creates or zeroes the
' total row, and F産繰入計2 then sums S023–S045 for the year and prefecture into S123–S145; since
' F産繰入計2 only updates, F産繰入計1 has to run first for the totals to be stored. Numbers are checked by
' SQL数値 before being spliced into SQL text, and the year string has its single quotes doubled.
Option Explicit On

Imports System
Imports System.Net.Mail
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.Odbc
Imports System.Web
Imports System.Security

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Upserts 繰入金額表S from 繰入金額表SW, where each column DI is one record. Row 0 marks whether the
    ''' column is used, rows 1 and 2 hold the prefecture and insurer numbers, and rows 3 to 25 map
    ''' to S023 to S045. Row k goes to column S0(k+20), so row 3 → S023 and row 25 → S045. Returns
    ''' False only when the array is Nothing; any failure is rethrown wrapped, so True means the
    ''' loop finished.
    ''' </summary>
    Public Function 産繰入国入(ByVal NENDO As String) As Boolean
        産繰入国入 = False
        Try
            ' A Nothing array returns False before any database work, which callers can tell apart
            ' from success because every other path returns True or throws.
            If 繰入金額表SW Is Nothing = True Then
                産繰入国入 = False
                Exit Function

            End If

            'ﾊﾟﾗﾒｰﾀｰよりﾜｰｸへ
            For DI As Integer = 0 To 繰入金額表SW.GetLength(1) - 1

                ' A Nothing or empty marker in row 0 ends the whole loop, not just this column, so
                ' columns after the first blank one are never read even if they are filled.
                If 繰入金額表SW(0, DI) Is Nothing = True Then
                    Exit For
                End If

                If 繰入金額表SW(0, DI) = "" Then
                    Exit For
                End If
                ' NENDO is parsed on each pass with the current culture, so an unparseable value
                ' throws only once a non-blank column is reached, and the Catch wraps it. wNENDO
                ' is an 8-digit yyyyMMdd number used unquoted in the work filter, while SNENDO
                ' keeps the caller's text, with quotes doubled, for the 年度 column.
                Dim wNENDO As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim SNENDO As String = NENDO.Replace("'", "''")
                ' Both key values go through SQL数値, so a non-numeric prefecture or insurer number
                ' aborts the whole run with ArgumentException instead of skipping the column.
                Dim 都道府県番号 As String = SQL数値(繰入金額表SW(1, DI))
                Dim 保険者番号 As String = SQL数値(繰入金額表SW(2, DI))
                Dim SQLSTR As String = ""

                ' The string is compared with 0 numerically, so "0" and "0.00" both skip the
                ' column; this method therefore never writes insurer 0, the key the total methods
                ' use in 繰入金額計S.
                If 保険者番号 = 0 Then
                    Continue For
                End If
                ' Only columns for which ワーク参照2 returns exactly 1 against CONTL, with this date,
                ' prefecture and insurer, are written; any other result skips the column silently.
                If ワーク参照2("CONTL", "SEL", "NENDO = " & wNENDO & " AND TCD = " & 都道府県番号 & " AND HCD = " & 保険者番号, 0) <> 1 Then
                    Continue For
                End If

                SQLSTR = ""
                SQLSTR = ""
                ' The UPDATE comes first so an existing row with the same 年度, prefecture and
                ' insurer is overwritten in place. All 23 value cells are validated by SQL数値 while
                ' being appended, so one bad cell aborts before anything is sent.
                SQLSTR += "UPDATE 繰入金額表S"
                SQLSTR += "   SET "
                SQLSTR += " S023 = " & SQL数値(繰入金額表SW(3, DI))
                SQLSTR += ",S024 = " & SQL数値(繰入金額表SW(4, DI))
                SQLSTR += ",S025 = " & SQL数値(繰入金額表SW(5, DI))
                SQLSTR += ",S026 = " & SQL数値(繰入金額表SW(6, DI))
                SQLSTR += ",S027 = " & SQL数値(繰入金額表SW(7, DI))
                SQLSTR += ",S028 = " & SQL数値(繰入金額表SW(8, DI))
                SQLSTR += ",S029 = " & SQL数値(繰入金額表SW(9, DI))
                SQLSTR += ",S030 = " & SQL数値(繰入金額表SW(10, DI))
                SQLSTR += ",S031 = " & SQL数値(繰入金額表SW(11, DI))
                SQLSTR += ",S032 = " & SQL数値(繰入金額表SW(12, DI))
                SQLSTR += ",S033 = " & SQL数値(繰入金額表SW(13, DI))
                SQLSTR += ",S034 = " & SQL数値(繰入金額表SW(14, DI))
                SQLSTR += ",S035 = " & SQL数値(繰入金額表SW(15, DI))
                SQLSTR += ",S036 = " & SQL数値(繰入金額表SW(16, DI))
                SQLSTR += ",S037 = " & SQL数値(繰入金額表SW(17, DI))
                SQLSTR += ",S038 = " & SQL数値(繰入金額表SW(18, DI))
                SQLSTR += ",S039 = " & SQL数値(繰入金額表SW(19, DI))
                SQLSTR += ",S040 = " & SQL数値(繰入金額表SW(20, DI))
                SQLSTR += ",S041 = " & SQL数値(繰入金額表SW(21, DI))
                SQLSTR += ",S042 = " & SQL数値(繰入金額表SW(22, DI))
                SQLSTR += ",S043 = " & SQL数値(繰入金額表SW(23, DI))
                SQLSTR += ",S044 = " & SQL数値(繰入金額表SW(24, DI))
                SQLSTR += ",S045 = " & SQL数値(繰入金額表SW(25, DI))
                SQLSTR += " WHERE "
                SQLSTR += "年度 = '" & SNENDO & "'"
                SQLSTR += " AND 都道府県番号 = " & 都道府県番号
                SQLSTR += " AND 保険者番号 = " & 保険者番号

                ' A returned count below 1 is taken as no matching row and triggers an INSERT with
                ' the same values, so running twice with the same data updates rather than
                ' duplicates. CInt throws if the return cannot be converted, and the Catch wraps
                ' that.
                If CInt(DBC.ExecuteSql5(SQLSTR)) < 1 Then

                    SQLSTR = ""
                    SQLSTR += "INSERT INTO 繰入金額表S"
                    SQLSTR += "   ("
                    SQLSTR += " 年度"
                    SQLSTR += ",都道府県番号"
                    SQLSTR += ",保険者番号"
                    SQLSTR += ",S023"
                    SQLSTR += ",S024"
                    SQLSTR += ",S025"
                    SQLSTR += ",S026"
                    SQLSTR += ",S027"
                    SQLSTR += ",S028"
                    SQLSTR += ",S029"
                    SQLSTR += ",S030"
                    SQLSTR += ",S031"
                    SQLSTR += ",S032"
                    SQLSTR += ",S033"
                    SQLSTR += ",S034"
                    SQLSTR += ",S035"
                    SQLSTR += ",S036"
                    SQLSTR += ",S037"
                    SQLSTR += ",S038"
                    SQLSTR += ",S039"
                    SQLSTR += ",S040"
                    SQLSTR += ",S041"
                    SQLSTR += ",S042"
                    SQLSTR += ",S043"
                    SQLSTR += ",S044"
                    SQLSTR += ",S045"
                    SQLSTR += ") VALUES ("
                    ' The value order has to match the column list above: year, prefecture,
                    ' insurer, then rows 3 to 25 for S023 to S045.
                    SQLSTR += " '" & SNENDO & "'"
                    SQLSTR += "," & 都道府県番号
                    SQLSTR += "," & 保険者番号
                    SQLSTR += "," & SQL数値(繰入金額表SW(3, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(4, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(5, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(6, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(7, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(8, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(9, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(10, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(11, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(12, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(13, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(14, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(15, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(16, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(17, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(18, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(19, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(20, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(21, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(22, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(23, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(24, DI))
                    SQLSTR += "," & SQL数値(繰入金額表SW(25, DI))
                    SQLSTR += " )"

                    DBC.ExecuteSql5(SQLSTR)

                End If
            Next
        Catch ex As Exception
            ' The original exception is kept as InnerException, and the method name is prefixed to
            ' the message so the failing step shows in the text.
            Throw New Exception("産繰入国入 " & ex.Message, ex)
        End Try

        産繰入国入 = True
    End Function

    ''' <summary>
    ''' Prepares the total row in 繰入金額計S (保険者番号 = 0) by setting S123 to S145 to zero, inserting a
    ''' zeroed row if the UPDATE count is below 1. It reads 繰入金額SWK with the same layout and
    ''' blank-marker stop as 産繰入国入. It handles only the first column that passes the work check.
    ''' </summary>
    Public Function F産繰入計1(ByVal NENDO As String) As Boolean
        F産繰入計1 = False
        Try
            If 繰入金額SWK Is Nothing = True Then
                F産繰入計1 = False
                Exit Function

            End If

            '初期化作成
            Dim SQLSTR As String = ""

            'ﾊﾟﾗﾒｰﾀｰよりﾜｰｸへ
            For DI As Integer = 0 To 繰入金額SWK.GetLength(1) - 1
                If 繰入金額SWK(0, DI) Is Nothing = True Then
                    Exit For
                End If

                If 繰入金額SWK(0, DI) = "" Then
                    Exit For
                End If
                Dim wNENDO As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim SNENDO As String = NENDO.Replace("'", "''")
                Dim 都道府県番号 As String = SQL数値(繰入金額SWK(1, DI))
                Dim 保険者番号 As String = 繰入金額SWK(2, DI)
                ' The filter has no insurer term, so the check is per date and prefecture; columns
                ' that fail it are skipped and the next one is tried.
                If ワーク参照2("CONTL", "SEL", "NENDO = " & wNENDO & " AND TCD = " & 都道府県番号, 0) <> 1 Then
                    Continue For
                End If


                SQLSTR = ""
                SQLSTR += "UPDATE 繰入金額計S"
                SQLSTR += "   SET "
                ' Zeroing before F産繰入計2 runs means that when no 繰入金額表S rows exist for the year and
                ' prefecture, the totals read zero instead of keeping earlier figures.
                SQLSTR += " S123=0"
                SQLSTR += ",S124=0"
                SQLSTR += ",S125=0"
                SQLSTR += ",S126=0"
                SQLSTR += ",S127=0"
                SQLSTR += ",S128=0"
                SQLSTR += ",S129=0"
                SQLSTR += ",S130=0"
                SQLSTR += ",S131=0"
                SQLSTR += ",S132=0"
                SQLSTR += ",S133=0"
                SQLSTR += ",S134=0"
                SQLSTR += ",S135=0"
                SQLSTR += ",S136=0"
                SQLSTR += ",S137=0"
                SQLSTR += ",S138=0"
                SQLSTR += ",S139=0"
                SQLSTR += ",S140=0"
                SQLSTR += ",S141=0"
                SQLSTR += ",S142=0"
                SQLSTR += ",S143=0"
                SQLSTR += ",S144=0"
                SQLSTR += ",S145=0"
                SQLSTR += " WHERE "
                SQLSTR += "年度 = '" & SNENDO & "'"
                SQLSTR += " AND 都道府県番号 = " & 都道府県番号
                SQLSTR += " AND 保険者番号 = 0"

                If CInt(DBC.ExecuteSql5(SQLSTR)) < 1 Then

                    SQLSTR = ""
                    SQLSTR += "INSERT INTO 繰入金額計S"
                    SQLSTR += "   ("
                    SQLSTR += " 年度"
                    SQLSTR += ",都道府県番号"
                    SQLSTR += ",保険者番号"
                    SQLSTR += ",S123"
                    SQLSTR += ",S124"
                    SQLSTR += ",S125"
                    SQLSTR += ",S126"
                    SQLSTR += ",S127"
                    SQLSTR += ",S128"
                    SQLSTR += ",S129"
                    SQLSTR += ",S130"
                    SQLSTR += ",S131"
                    SQLSTR += ",S132"
                    SQLSTR += ",S133"
                    SQLSTR += ",S134"
                    SQLSTR += ",S135"
                    SQLSTR += ",S136"
                    SQLSTR += ",S137"
                    SQLSTR += ",S138"
                    SQLSTR += ",S139"
                    SQLSTR += ",S140"
                    SQLSTR += ",S141"
                    SQLSTR += ",S142"
                    SQLSTR += ",S143"
                    SQLSTR += ",S144"
                    SQLSTR += ",S145"
                    SQLSTR += ") VALUES ("
                    SQLSTR += " '" & SNENDO & "'"
                    SQLSTR += "," & 都道府県番号
                    ' This first zero is 保険者番号; the 23 zeros after it fill S123 to S145, matching
                    ' the 26 listed columns.
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += ",0"
                    SQLSTR += " )"

                    DBC.ExecuteSql5(SQLSTR)

                End If
                ' Leaving after the first handled column gives one total row per call, for the
                ' prefecture of the first column that passed the check.
                Exit For
            Next
        Catch ex As Exception
            Throw New Exception("F産繰入計1 " & ex.Message, ex)
        End Try

        F産繰入計1 = True
    End Function

    ''' <summary>
    ''' Recomputes one prefecture's total row by summing S023 to S045 over all 繰入金額表S rows with this
    ''' 年度 and 都道府県番号. Each sum goes to the column 100 higher, so S023 → S123 through S045 → S145.
    ''' For example, two insurers with S023 of 100 and 250 give S123 = 350. It only updates, so
    ''' nothing is stored unless a row with 保険者番号 = 0 already exists.
    ''' </summary>
    Public Function F産繰入計2(ByVal NENDO As String, ByVal TCD As String) As Boolean
        F産繰入計2 = False
        Dim RDR As OdbcDataReader = Nothing

        Try

            Dim SQLSTR As String = ""

            SQLSTR = ""
            SQLSTR += "SELECT "
            SQLSTR += "    SUM(S023) AS S023"
            SQLSTR += "   ,SUM(S024) AS S024"
            SQLSTR += "   ,SUM(S025) AS S025"
            SQLSTR += "   ,SUM(S026) AS S026"
            SQLSTR += "   ,SUM(S027) AS S027"
            SQLSTR += "   ,SUM(S028) AS S028"
            SQLSTR += "   ,SUM(S029) AS S029"
            SQLSTR += "   ,SUM(S030) AS S030"
            SQLSTR += "   ,SUM(S031) AS S031"
            SQLSTR += "   ,SUM(S032) AS S032"
            SQLSTR += "   ,SUM(S033) AS S033"
            SQLSTR += "   ,SUM(S034) AS S034"
            SQLSTR += "   ,SUM(S035) AS S035"
            SQLSTR += "   ,SUM(S036) AS S036"
            SQLSTR += "   ,SUM(S037) AS S037"
            SQLSTR += "   ,SUM(S038) AS S038"
            SQLSTR += "   ,SUM(S039) AS S039"
            SQLSTR += "   ,SUM(S040) AS S040"
            SQLSTR += "   ,SUM(S041) AS S041"
            SQLSTR += "   ,SUM(S042) AS S042"
            SQLSTR += "   ,SUM(S043) AS S043"
            SQLSTR += "   ,SUM(S044) AS S044"
            SQLSTR += "   ,SUM(S045) AS S045"
            SQLSTR += " FROM 繰入金額表S"
            SQLSTR += " WHERE 年度='" & NENDO.Replace("'", "''") & "'"
            ' TCD is validated by SQL数値 here and again in the UPDATE, so a non-numeric value
            ' throws ArgumentException, which is wrapped, before any query runs.
            SQLSTR += "   AND 都道府県番号=" & SQL数値(TCD)
            ' With both grouping keys fixed by the WHERE, the query returns at most one row, and
            ' none when no records match.
            SQLSTR += " GROUP BY 年度 , 都道府県番号"
            SQLSTR += ";"


            RDR = DBC.ExecuteSql2(SQLSTR)

            ' No rows means nothing to total: the method still returns True, and the zeros written
            ' by F産繰入計1 stay in place.
            If RDR.HasRows = True Then

                ' The single grouped row is read once, and its sums are concatenated into the
                ' UPDATE as the reader's values converted to text.
                RDR.Read()

                SQLSTR = ""
                SQLSTR += "UPDATE 繰入金額計S"
                SQLSTR += "   SET "
                SQLSTR += " S123=" & RDR("S023")
                SQLSTR += ",S124=" & RDR("S024")
                SQLSTR += ",S125=" & RDR("S025")
                SQLSTR += ",S126=" & RDR("S026")
                SQLSTR += ",S127=" & RDR("S027")
                SQLSTR += ",S128=" & RDR("S028")
                SQLSTR += ",S129=" & RDR("S029")
                SQLSTR += ",S130=" & RDR("S030")
                SQLSTR += ",S131=" & RDR("S031")
                SQLSTR += ",S132=" & RDR("S032")
                SQLSTR += ",S133=" & RDR("S033")
                SQLSTR += ",S134=" & RDR("S034")
                SQLSTR += ",S135=" & RDR("S035")
                SQLSTR += ",S136=" & RDR("S036")
                SQLSTR += ",S137=" & RDR("S037")
                SQLSTR += ",S138=" & RDR("S038")
                SQLSTR += ",S139=" & RDR("S039")
                SQLSTR += ",S140=" & RDR("S040")
                SQLSTR += ",S141=" & RDR("S041")
                SQLSTR += ",S142=" & RDR("S042")
                SQLSTR += ",S143=" & RDR("S043")
                SQLSTR += ",S144=" & RDR("S044")
                SQLSTR += ",S145=" & RDR("S045")
                SQLSTR += " WHERE "
                SQLSTR += "年度 = '" & NENDO.Replace("'", "''") & "'"
                SQLSTR += " AND 都道府県番号 = " & SQL数値(TCD)
                SQLSTR += " AND 保険者番号 = 0"

                ' The returned count is not checked here, so an UPDATE that matches no total row
                ' passes without error.
                DBC.ExecuteSql5(SQLSTR)

            End If
        Catch ex As Exception
            Throw New Exception("F産繰入計2 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both success and failure, including when the UPDATE throws
            ' while the reader is still open.
            If RDR IsNot Nothing Then
                RDR.Dispose()
            End If
        End Try

        F産繰入計2 = True
    End Function

    ''' <summary>
    ''' Checks that 値 parses as a Decimal in invariant culture with NumberStyles.Float (surrounding
    ''' spaces, sign, decimal point and exponent allowed). It returns the text unchanged rather than
    ''' a normalized number. So "1e3" passes and is sent as written, while "1,000" or Nothing throws
    ''' ArgumentException.
    ''' </summary>
    Private Function SQL数値(ByVal 値 As String) As String
        Dim d As Decimal
        If 値 Is Nothing OrElse Not Decimal.TryParse(値, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then
            Throw New ArgumentException("数値ではありません: " & 値)
        End If
        Return 値
    End Function

End Class
