' Copies records from the shared two-dimensional array 入力WK into three form tables by building and
' running UPDATE statements, table by table, for each record. 基FD021F1続入1 walks the records and
' keeps those of form type "1F5" whose field 24 matches one of six caller-supplied numbers and
' whose CONTL lookup returns 1. The matched number decides which H-columns of 様式21HF1N, 様式21HF12N
' and 様式21HF13N are set. Column names carry a two-digit gINDX suffix, and the record's year,
' prefecture and insurer fields form each WHERE clause. 数値項目_76 checks every numeric value before
' it is pasted unquoted into the SQL text, and 入力WK must be filled before the call.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class FPDCLASSck

#Region "基FD021F1続入1"
    ''' <summary>
    ''' Returns False without touching the database when 入力WK is Nothing, and True once every
    ''' qualifying record has been processed. Any failure is rethrown rather than returned as False.
    ''' Statements are sent one at a time through DBC.ExecuteSql5, so an exception on a later record
    ''' comes after earlier records' updates were already sent, and nothing here undoes them.
    ''' </summary>
    Public Function 基FD021F1続入1(ByVal gINDX As Integer,
                                 ByVal gNO1 As Integer,
                                 ByVal gNO2 As Integer,
                                 ByVal gNO3 As Integer,
                                 ByVal gNO4 As Integer,
                                 ByVal gNO5 As Integer,
                                 ByVal gNO6 As Integer) As Boolean
        ' s holds the SQL text being built. bi is the separator placed before each SET assignment:
        ' empty before the first one and "," after it, so the list never starts with a comma.
        Dim s As String = ""
        Dim bi As String = ""
        Dim cnt As Integer


        基FD021F1続入1 = False
        Try

            If 入力WK Is Nothing Then
                基FD021F1続入1 = False
                Exit Function
            End If

            With 入力WK
                s = ""
                ' Dimension 0 is the field index and dimension 1 the record, so each i is one
                ' record. Reading stops at the first record whose field 0 is Nothing or empty, and
                ' records after that gap are skipped even if they are filled.
                For i = 0 To 入力WK.GetLength(1) - 1
                    If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                        Exit For
                    End If
                    Dim hY As String
                    ' Field 21 must hold at least eight characters laid out as year, month and
                    ' day, so "20230401" becomes "2023/04/01". A shorter value makes Substring
                    ' throw, which ends the whole run through the Catch.
                    hY = 入力WK(21, i)
                    Dim nendo As String = hY.Substring(0, 4) & "/" & hY.Substring(4, 2) & "/" & hY.Substring(6, 2)

                    ' And/Or do not short-circuit, so the CONTL lookup and its 数値項目_76 checks run for
                    ' every non-empty row, even one whose form type is not "1F5". A non-numeric
                    ' year, prefecture or insurer on any row aborts the whole run. Field 24 is
                    ' compared numerically with the gNO values.
                    If 入力WK(25, i) = "1F5" _
                        And (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Or 入力WK(24, i) = gNO5 Or 入力WK(24, i) = gNO6) _
                        And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_76(入力WK(21, i)) & " AND TCD = " & 数値項目_76(入力WK(22, i)) & " AND HCD = " & 数値項目_76(入力WK(23, i)), 0) = 1 _
                        Then
                        '様式21HF1N
                        bi = ""
                        bi = ""
                        s = ""
                        ' This is the only text column and gets quote doubling. The other values
                        ' go in unquoted after 数値項目_76.
                        s = s & "UPDATE 様式21HF1N"
                        s = s & "   SET "
                        ' gNO1 records fill H010 to H020 from fields 1 to 11 and H022 from field
                        ' 12. With gINDX = 3 the first column is H01003, because
                        ' Val(...).ToString("00") pads one digit to two, while 12 stays "12" and
                        ' 123 gives "123".
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, i), "'", "''") & "'"
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H011" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(2, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H012" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(3, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H013" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(4, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H014" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(5, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H015" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(6, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H016" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(7, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H017" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(8, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H018" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(9, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H019" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(10, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H020" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(11, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO1 Then
                            s = s & bi & "H022" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(12, i))
                            bi = ","
                        End If
                        ' A gNO3 record writes field 12 into H041 of this table and also fills
                        ' H053 to H060 of 様式21HF12N below. If the caller passes the same number as
                        ' gNO1 and gNO3, one record matches both, and this statement sets H010
                        ' through H022 and H041 together.
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H041" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(12, i))
                            bi = ","
                        End If
                        s = s & " WHERE "
                        ' The year is matched as quoted text in its slashed form, while the CONTL
                        ' lookup above used the raw field 21 as a number.
                        s = s & "年度 = '" & Replace(nendo, "'", "''") & "'"
                        s = s & " AND 都道府県番号 = " & 数値項目_76(入力WK(22, i))
                        s = s & " AND 保険者番号 = " & 数値項目_76(入力WK(23, i))
                        ' Runs only for the numbers that added at least one assignment. Without
                        ' this guard the text would read "SET  WHERE" and the statement would
                        ' fail. The same pairing of conditions guards each of the other two
                        ' tables.
                        If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO3 Then
                            ' The row count returned into cnt is not checked, so an UPDATE that
                            ' matches no row still lets the method return True.
                            cnt = DBC.ExecuteSql5(s)
                        End If

                        '様式21HF12N
                        bi = ""
                        ' For 様式21HF12N, gNO2 maps fields 4 to 7 to H023–H026, gNO3 maps fields 4
                        ' to 11 to H053–H060, and gNO4 maps fields 4 to 7 to H063–H066.
                        s = ""
                        s = s & "UPDATE 様式21HF12N"
                        s = s & "   SET "
                        If 入力WK(24, i) = gNO2 Then
                            s = s & bi & "H023" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(4, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO2 Then
                            s = s & bi & "H024" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(5, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO2 Then
                            s = s & bi & "H025" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(6, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO2 Then
                            s = s & bi & "H026" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(7, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H053" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(4, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H054" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(5, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H055" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(6, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H056" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(7, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H057" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(8, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H058" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(9, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H059" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(10, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO3 Then
                            s = s & bi & "H060" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(11, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO4 Then
                            s = s & bi & "H063" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(4, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO4 Then
                            s = s & bi & "H064" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(5, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO4 Then
                            s = s & bi & "H065" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(6, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO4 Then
                            s = s & bi & "H066" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(7, i))
                            bi = ","
                        End If
                        s = s & " WHERE "
                        s = s & "年度 = '" & Replace(nendo, "'", "''") & "'"
                        s = s & " AND 都道府県番号 = " & 数値項目_76(入力WK(22, i))
                        s = s & " AND 保険者番号 = " & 数値項目_76(入力WK(23, i))
                        If 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Then
                            cnt = DBC.ExecuteSql5(s)
                        End If

                        '様式21HF13N
                        bi = ""
                        ' The same pattern applies to 様式21HF13N: gNO5 sends fields 4 to 7 to
                        ' H093–H096 and gNO6 sends them to H113–H116. A record reaches this table
                        ' only through those two numbers.
                        s = ""
                        s = s & "UPDATE 様式21HF13N"
                        s = s & "   SET "
                        If 入力WK(24, i) = gNO5 Then
                            s = s & bi & "H093" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(4, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO5 Then
                            s = s & bi & "H094" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(5, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO5 Then
                            s = s & bi & "H095" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(6, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO5 Then
                            s = s & bi & "H096" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(7, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO6 Then
                            s = s & bi & "H113" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(4, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO6 Then
                            s = s & bi & "H114" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(5, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO6 Then
                            s = s & bi & "H115" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(6, i))
                            bi = ","
                        End If
                        If 入力WK(24, i) = gNO6 Then
                            s = s & bi & "H116" & Val(gINDX).ToString("00") & " = " & 数値項目_76(入力WK(7, i))
                            bi = ","
                        End If
                        s = s & " WHERE "
                        s = s & "年度 = '" & Replace(nendo, "'", "''") & "'"
                        s = s & " AND 都道府県番号 = " & 数値項目_76(入力WK(22, i))
                        s = s & " AND 保険者番号 = " & 数値項目_76(入力WK(23, i))
                        If 入力WK(24, i) = gNO5 Or 入力WK(24, i) = gNO6 Then
                            cnt = DBC.ExecuteSql5(s)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' Wraps the failure with the method name at the front of the message and keeps the
            ' original as InnerException. Callers can see which routine failed while the real
            ' cause stays available.
            Throw New Exception("基FD021F1続入1 " & ex.Message, ex)
        End Try
        基FD021F1続入1 = True
    End Function

    ''' <summary>
    ''' Guards every value that goes unquoted into the SQL. It accepts only an optional leading
    ''' sign, digits, a decimal point and surrounding spaces, parsed with the invariant culture, so
    ''' "1,000", "1e3" or Nothing throw FormatException. On success it returns the caller's text
    ''' trimmed, not the parsed Decimal, so " -12.50 " becomes "-12.50" with its trailing zero kept.
    ''' </summary>
    Private Function 数値項目_76(ByVal v As String) As String
        Dim d As Decimal
        If v Is Nothing OrElse Not Decimal.TryParse(v, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, CultureInfo.InvariantCulture, d) Then
            Throw New FormatException("数値ではありません: " & v)
        End If
        Return v.Trim()
    End Function
#End Region

End Class
