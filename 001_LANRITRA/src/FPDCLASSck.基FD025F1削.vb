' Keeps table 様式24HF1 in step with the control array CONTL. One routine deletes rows for flagged
' entries, and the other inserts blank rows for the entries of one prefecture. Both walk CONTL
' entry by entry, build SQL text by concatenation and pass it to DBC.ExecuteSql5. Numbers placed
' in the SQL are checked by 数値文字列_220. Option Strict Off lets CONTL cells be compared with numbers
' and lets a DateTime be assigned to a String.
Option Strict Off
Option Explicit On


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True when the loop finishes; a failure is rethrown rather than returned as False.
    ''' </summary>
    Public Function 基FD025F1削() As Boolean

        基FD025F1削 = False

        Try

            Dim strSQL As String = ""


            ' Entries lie along the second dimension; the loop stops at the first entry whose cell
            ' 0 is empty, so entries after a gap are never reached.
            For ii As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, ii) = "" Then Exit For

                ' Deletes only entries with cell 106 = 1 and cell 36 = 0; 基FD025F1前 requires cell
                ' 36 = 1 instead.
                If CONTL(106, ii) = 1 And CONTL(36, ii) = 0 Then

                    Dim wsﾈﾝﾄﾞ As String = CONTL(1, ii)
                    ' Cell 1 must start with eight characters in yyyyMMdd form, e.g. "20230401"
                    ' becomes "2023/04/01". Shorter text makes Substring throw. Assigning the
                    ' parsed DateTime to a String formats it with the current culture, and that
                    ' text is what 年度 is compared against.
                    Dim wdate As String = DateTime.Parse(wsﾈﾝﾄﾞ.Substring(0, 4) & "/" & wsﾈﾝﾄﾞ.Substring(4, 2) & "/" & wsﾈﾝﾄﾞ.Substring(6, 2))

                    strSQL = ""
                    strSQL = strSQL & "DELETE FROM 様式24HF1"
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & wdate & "'"
                    ' The prefecture and insurer numbers go in unquoted, after 数値文字列_220 rejects
                    ' anything but digits.
                    strSQL = strSQL & " AND 都道府県番号 = " & 数値文字列_220(CONTL(2, ii))
                    strSQL = strSQL & " AND 保険者番号 = " & 数値文字列_220(CONTL(3, ii))

                    Dim intRet As Integer = DBC.ExecuteSql5(strSQL)

                End If
            Next

            基FD025F1削 = True

        Catch ex As Exception
            ' Prefixes the method name so the failing step is visible; the original exception is
            ' kept as InnerException.
            Throw New Exception("基FD025F1削 " & ex.Message, ex)
        End Try

    End Function

    Public Function 基FD025F1前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD025F1前 = False

        Try

            Dim strSQL As String = ""

            For ii As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, ii) = "" Then Exit For

                ' Val followed by ToString("00") pads the argument, e.g. "7" becomes "07". Because
                ' And does not short-circuit, Exist and Decimal.Parse of cell 3 run for every
                ' entry, even when the prefecture differs. A non-numeric cell 3 makes
                ' Decimal.Parse throw.
                If CONTL(2, ii) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, ii)), "様式24HF1", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & 数値文字列_220(CONTL(2, ii))) And CONTL(106, ii) = 1 And CONTL(36, ii) = 1 Then

                    strSQL = ""
                    strSQL = strSQL & "Insert Into 様式24HF1"
                    strSQL = strSQL & "  ("
                    strSQL = strSQL & "年度"
                    strSQL = strSQL & ",都道府県番号"
                    strSQL = strSQL & ",保険者番号"
                    strSQL = strSQL & ",A01001"
                    strSQL = strSQL & ",A01002"
                    strSQL = strSQL & ",A01003"
                    strSQL = strSQL & ",A01004"
                    strSQL = strSQL & ",A01005"
                    strSQL = strSQL & ",A01006"
                    strSQL = strSQL & ",A01007"
                    strSQL = strSQL & ",A01008"
                    strSQL = strSQL & ",A01009"
                    strSQL = strSQL & ",A01301"
                    strSQL = strSQL & ",A01302"
                    strSQL = strSQL & ",A01303"
                    strSQL = strSQL & ",A01304"
                    strSQL = strSQL & ",A01305"
                    strSQL = strSQL & ",A01306"
                    strSQL = strSQL & ",A01307"
                    strSQL = strSQL & ",A01308"
                    strSQL = strSQL & ",A01309"
                    strSQL = strSQL & ",A01601"
                    strSQL = strSQL & ",A01602"
                    strSQL = strSQL & ",A01603"
                    strSQL = strSQL & ",A01604"
                    strSQL = strSQL & ",A01605"
                    strSQL = strSQL & ",A01606"
                    strSQL = strSQL & ",A01607"
                    strSQL = strSQL & ",A01608"
                    strSQL = strSQL & ",A01609"
                    strSQL = strSQL & ",A01901"
                    strSQL = strSQL & ",A01902"
                    strSQL = strSQL & ",A01903"
                    strSQL = strSQL & ",A01904"
                    strSQL = strSQL & ",省令8条"
                    strSQL = strSQL & ") Values  ("
                    ' A blank year is written as SQL null; otherwise single quotes are doubled so
                    ' the literal stays intact.
                    strSQL = strSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", ("'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'"))
                    strSQL = strSQL & ("," & 数値文字列_220(CONTL(2, ii)))
                    strSQL = strSQL & ("," & 数値文字列_220(CONTL(3, ii)))
                    ' These 32 empty values pair one-to-one with columns A01001 through 省令8条, so
                    ' both lists must change together.
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ")"

                    Dim intRet As Integer = DBC.ExecuteSql5(strSQL)

                End If
            Next

            基FD025F1前 = True

        Catch ex As Exception
            Throw New Exception("基FD025F1前 " & ex.Message, ex)
        End Try

    End Function

    Private Shared Function 数値文字列_220(ByVal value As String) As String
        ' Accepts only ASCII digits with optional surrounding whitespace: " 0123 " passes, while
        ' "12a", "-5" and "" throw.
        If value Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(value, "^\s*[0-9]+\s*$") Then
            Throw New ArgumentException("数値ではありません: " & value)
        End If
        ' Returns the input unchanged, with its whitespace and leading zeros, so the function
        ' checks the value but does not normalize it.
        Return value
    End Function

End Class
