Option Strict Off
Option Explicit On
Partial Public Class FPDCLASSck

    '21HF1
    Function 基FD021F1入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer, ByVal gNO4 As Integer, ByVal gNO5 As Integer, ByVal gNO6 As Integer) As Boolean

        ' Despite its name, WHERE holds each whole UPDATE statement. It is rebuilt from empty for
        ' each of the three tables on every matching row.
        Dim WHERE As String
        ' UPD_SBN goes before each SET assignment: it is empty before the first and a comma after,
        ' so the list never begins with a comma.
        Dim UPD_SBN As String
        Dim UPD_STR As String

        基FD021F1入1 = False
        ' Any failure inside the loop, including a short date cell or a failing update, reaches
        ' the Catch below and is rethrown.
        Try

            ' A missing work array is the only path that returns False, and nothing is read or
            ' updated then.
            If 入力WK Is Nothing Then
                基FD021F1入1 = False
                Exit Function
            End If

            WHERE = ""

            ' 入力WK is indexed as (column, row), so the second dimension counts rows. Each row is
            ' handled on its own and may run up to three UPDATE statements.
            For i = 0 To 入力WK.GetLength(1) - 1

                ' The first row whose column 0 is Nothing or empty ends the scan, so rows after a
                ' blank one are never processed.
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim gyymmdd As String
                ' Column 21 holds the year as yyyymmdd. It must have at least eight characters,
                ' otherwise Substring throws and the Catch rethrows.
                gyymmdd = 入力WK(21, i)

                Dim gdate As String
                ' For example, "20240401" becomes "2024/04/01", the quoted text compared with 年度
                ' in every UPDATE below.
                gdate = gyymmdd.Substring(0, 4) & "/" & gyymmdd.Substring(4, 2) & "/" & gyymmdd.Substring(6, 2)

                ' A row is applied only when column 25 is "1F1", column 24 matches one of the six
                ' numbers, and the CONTL lookup returns 1. That lookup uses the row's raw year,
                ' prefecture (column 22) and insurer (column 23). Every other row is skipped
                ' without error.
                If (入力WK(25, i) = "1F1") And (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Or 入力WK(24, i) = gNO5 Or 入力WK(24, i) = gNO6) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    UPD_SBN = ""

                    UPD_SBN = ""
                    WHERE = ""

                    ' Every column name ends with gINDX in two digits through Val and "00", e.g.
                    ' gINDX 3 turns H011 into H01103. Values of 100 or more keep all their digits.
                    ' 基FD021F113 to 基FD021F117 read the three tables updated here.
                    WHERE = WHERE & "UPDATE 様式21HF1"
                    WHERE = WHERE & "   SET "

                    If 入力WK(24, i) = gNO1 Then
                        ' This is the only assignment whose value is quoted text, taken from
                        ' column 1. All other values pass through Val, so an empty or nonnumeric
                        ' cell writes 0 and only a leading number survives.
                        WHERE = WHERE & UPD_SBN & "H010" & Val(gINDX).ToString("00") & " = '" & 入力WK(1, i) & "'"
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H011" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H012" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H013" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H014" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H015" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H016" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H017" & Val(gINDX).ToString("00") & " = " & Val(入力WK(8, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H018" & Val(gINDX).ToString("00") & " = " & Val(入力WK(9, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H019" & Val(gINDX).ToString("00") & " = " & Val(入力WK(10, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H020" & Val(gINDX).ToString("00") & " = " & Val(入力WK(11, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        WHERE = WHERE & UPD_SBN & "H022" & Val(gINDX).ToString("00") & " = " & Val(入力WK(12, i)) & ""
                        UPD_SBN = ","
                    End If
                    ' Column 12 feeds H022 for gNO1 and H041 for gNO3. If gNO1 and gNO3 hold the
                    ' same number, both assignments join one statement.
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H041" & Val(gINDX).ToString("00") & " = " & Val(入力WK(12, i)) & ""
                        UPD_SBN = ","
                    End If

                    WHERE = WHERE & " WHERE "
                    ' The same filter is repeated for all three tables: the slashed date as quoted
                    ' text, then the prefecture and insurer numbers from columns 22 and 23
                    ' inserted as they stand.
                    WHERE = WHERE & "年度 = '" & gdate & "'"
                    WHERE = WHERE & " AND 都道府県番号 = " & 入力WK(22, i)
                    WHERE = WHERE & " AND 保険者番号 = " & 入力WK(23, i)


                    ' The statement runs only when an assignment was added. For other numbers the
                    ' SET list stays empty and the built text is simply replaced below.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO3 Then
                        ' The result of ExecuteSql5 is not examined, so the method goes on to the
                        ' next table and row.
                        DBC.ExecuteSql5(WHERE)
                    End If

                    ' Rows matching gNO3 reach this table too, so one such row updates both
                    ' 様式21HF1 and 様式21HF12.
                    UPD_SBN = ""

                    WHERE = ""
                    WHERE = WHERE & "UPDATE 様式21HF12"
                    WHERE = WHERE & "   SET "

                    ' gNO2, gNO3 and gNO4 all read source columns from 4 onward but write
                    ' different column groups of 様式21HF12. gNO2 and gNO4 take four values (columns
                    ' 4 to 7), and gNO3 takes eight (columns 4 to 11).
                    If 入力WK(24, i) = gNO2 Then
                        WHERE = WHERE & UPD_SBN & "H023" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        WHERE = WHERE & UPD_SBN & "H024" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        WHERE = WHERE & UPD_SBN & "H025" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        WHERE = WHERE & UPD_SBN & "H026" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, i)) & ""
                        UPD_SBN = ","
                    End If

                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H053" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H054" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H055" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H056" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H057" & Val(gINDX).ToString("00") & " = " & Val(入力WK(8, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H058" & Val(gINDX).ToString("00") & " = " & Val(入力WK(9, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H059" & Val(gINDX).ToString("00") & " = " & Val(入力WK(10, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        WHERE = WHERE & UPD_SBN & "H060" & Val(gINDX).ToString("00") & " = " & Val(入力WK(11, i)) & ""
                        UPD_SBN = ","
                    End If

                    If 入力WK(24, i) = gNO4 Then
                        WHERE = WHERE & UPD_SBN & "H063" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WHERE = WHERE & UPD_SBN & "H064" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WHERE = WHERE & UPD_SBN & "H065" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        WHERE = WHERE & UPD_SBN & "H066" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, i)) & ""
                        UPD_SBN = ","
                    End If

                    WHERE = WHERE & " WHERE "
                    WHERE = WHERE & "年度 = '" & gdate & "'"
                    WHERE = WHERE & " AND 都道府県番号 = " & 入力WK(22, i)
                    WHERE = WHERE & " AND 保険者番号 = " & 入力WK(23, i)

                    ' When the gNO numbers are distinct, a matching row fills at most one group
                    ' here. Equal numbers merge their groups into one SET list.
                    If 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Then
                        DBC.ExecuteSql5(WHERE)
                    End If

                    UPD_SBN = ""
                    WHERE = ""

                    ' 様式21HF13 takes four values from columns 4 to 7, written to H093–H096 for
                    ' gNO5 or to H113–H116 for gNO6.
                    WHERE = WHERE & "UPDATE 様式21HF13"
                    WHERE = WHERE & "   SET "

                    If 入力WK(24, i) = gNO5 Then
                        WHERE = WHERE & UPD_SBN & "H093" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WHERE = WHERE & UPD_SBN & "H094" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WHERE = WHERE & UPD_SBN & "H095" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        WHERE = WHERE & UPD_SBN & "H096" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, i)) & ""
                        UPD_SBN = ","
                    End If

                    If 入力WK(24, i) = gNO6 Then
                        WHERE = WHERE & UPD_SBN & "H113" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        WHERE = WHERE & UPD_SBN & "H114" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        WHERE = WHERE & UPD_SBN & "H115" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, i)) & ""
                        UPD_SBN = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        WHERE = WHERE & UPD_SBN & "H116" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, i)) & ""
                        UPD_SBN = ","
                    End If

                    WHERE = WHERE & " WHERE "
                    WHERE = WHERE & "年度 = '" & gdate & "'"
                    WHERE = WHERE & " AND 都道府県番号 = " & 入力WK(22, i)
                    WHERE = WHERE & " AND 保険者番号 = " & 入力WK(23, i)

                    If 入力WK(24, i) = gNO5 Or 入力WK(24, i) = gNO6 Then
                        DBC.ExecuteSql5(WHERE)
                    End If

                End If

            Next

        Catch ex As Exception
            ' The method name prefixes the message, and the original exception stays as the inner
            ' one, in the same way as the export methods.
            Throw New Exception("基FD021F1入1 " & ex.Message, ex)
        End Try

        基FD021F1入1 = True
    End Function


End Class
