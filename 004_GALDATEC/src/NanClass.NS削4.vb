' Recomputes, for every matching row of 月年有無表, which of 21 related tables hold data for that row's
' NENDO, TCD and HCD. It writes the result back as FLG01 to FLG21, sets the count of those flags
' in TOTAL, and resets 削除後TOTAL. One reader walks the selected rows. For each row an UPDATE string
' is built from 21 Exist checks and run through the same db object. The connection opened here is
' closed in Finally on both success and failure.
Imports System.Data.Odbc

Partial Public Class NanClass

    ''' <summary>
    ''' gSYYYY and gEYYYY bound the NENDO range (both ends included), gTCD fixes TCD, and g選択
    ''' chooses between all rows (0) and only rows whose insurer is selected (1). Returns True when
    ''' every row was updated; any failure is thrown instead of returning False.
    ''' </summary>
    Public Function NS削4(gTCD As Integer, gSYYYY As Date, gEYYYY As Date, g選択 As Integer) As Boolean
        Dim qw As String = ""
        Dim reader As OdbcDataReader = Nothing
        Dim cm As New ClsCommon

        Try
            '月年有無表
            qw = ""
            qw &= " SELECT * FROM 月年有無表 as t1"
            ' The Date parameters are turned into text by VB's default Date-to-String conversion,
            ' so the BETWEEN compares NENDO against that text form.
            qw &= "  WHERE t1.NENDO between '" & gSYYYY & "' AND '" & gEYYYY & "'"
            qw &= " AND TCD=" & gTCD
            ' Only DIV '2' rows are read, but the UPDATE below still matches on the row's own DIV
            ' value.
            qw &= " AND t1.DIV='2'"
            ' SQL gives AND priority over OR, so this reads as (g選択 = 0) OR (SEL = 1 AND g選択 = 1).
            ' With g選択 = 0 every row passes. With 1, only rows whose 保険者マスタ entry for the same TCD
            ' and HCD has SEL = 1 pass. Any other g選択 value lets no row through.
            qw &= " AND ((" & g選択 & "  = 0) OR (SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD) =1 AND " & g選択 & "=1) "

            ' The connection must be open before ExecuteSql2 and is kept open for all the per-row
            ' updates.
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            reader = db.ExecuteSql2(qw, -1)
            ' When nothing matches, no update runs and the method still returns True.
            If reader.HasRows Then
                While (reader.Read())

                    ' REC数 is reset for each row and counts how many of the 21 flags get 1, so it
                    ' ranges from 0 to 21.
                    Dim REC数 As Integer = 0

                    qw = ""
                    qw &= "UPDATE 月年有無表"
                    qw &= "   SET FLG01 = "
                    ' Every flag follows this pattern. Exist is given a table name, the HCD column
                    ' and a condition on the current row's NENDO, TCD and HCD. A true result
                    ' writes 1 and adds to REC数, a false result writes 0.
                    If Exist(1, "NENA0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG02 = "
                    If Exist(1, "NENB0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG03 = "
                    If Exist(1, "NENB2", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG04 = "
                    If Exist(1, "NENC0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG05 = "
                    If Exist(1, "NEND0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG06 = "
                    If Exist(1, "NENE0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG07 = "
                    If Exist(1, "NENF0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG08 = "
                    If Exist(1, "NENG0", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG09 = "
                    ' The flag order does not follow the table names alphabetically. FLG09 checks
                    ' NENB3 while FLG18 checks NENB4, so the mapping must be kept as written when
                    ' adding or moving a check.
                    If Exist(1, "NENB3", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG10 = "
                    If Exist(1, "NENE2", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG11 = "
                    If Exist(1, "NENE3", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG12 = "
                    If Exist(1, "NENC02", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG13 = "
                    If Exist(1, "NENC03", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG14 = "
                    If Exist(1, "NENC04", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG15 = "
                    If Exist(1, "NENF02", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG16 = "
                    If Exist(1, "NENF03", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG17 = "
                    If Exist(1, "NENF04", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG18 = "
                    If Exist(1, "NENB4", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG19 = "
                    If Exist(1, "NENC05", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If
                    qw &= "   ,FLG20 = "
                    If Exist(1, "NENF05", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If

                    qw &= "   ,FLG21 = "
                    ' FLG21 is the last flag. It is checked after the C0x and F0x groups even
                    ' though its table name belongs with the B tables.
                    If Exist(1, "NENB02", "HCD", "NENDO='" & reader("NENDO") & "' AND TCD=" & reader("TCD") & " AND HCD = " & reader("HCD")) Then
                        qw &= "1"
                        REC数 += 1
                    Else
                        qw &= "0"
                    End If

                    ' Example: if only NENA0 and NENB4 have matching rows, FLG01 and FLG18 are 1,
                    ' the other flags are 0, and TOTAL becomes 2.
                    qw &= "   ,TOTAL = " & REC数

                    ' 削除後TOTAL is always cleared to 0 here, whatever the flags are.
                    qw &= "   ,削除後TOTAL = 0"

                    ' The WHERE clause uses the key values read from the current row, including
                    ' its DIV, so each UPDATE touches only the row that produced it.
                    qw &= " WHERE NENDO = '" & reader("NENDO") & "'"
                    qw &= "   AND TCD   = " & reader("TCD")
                    qw &= "   AND HCD   = " & reader("HCD")
                    qw &= "   AND DIV   = '" & reader("DIV") & "'"

                    ' The update runs while the reader is still positioned on the row, so the same
                    ' db object carries an open reader and the write at the same time.
                    db.ExecuteSql5(qw, -1)
                End While
            End If
            ' Reached only when no exception occurred.
            reader.Dispose()

        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' the inner exception for callers.
            Throw New Exception("NS削4 " & ex.Message, ex)
        Finally
            ' Runs on both success and failure, so the connection opened above never outlives this
            ' call.
            Call db.Disconnect()
        End Try

        Return True

    End Function

End Class
