' Rebuilds the 月年有無表 rows for every SRTWKDSP row that has SEL=1 and YMKIND='2'. For each such row
' it computes a January 1 date from NENDO plus an offset, and a rank from HCD. It then sets 21
' flags, FLG01 to FLG21, to 1 or 0 depending on whether Exist finds a row for the same NENDO, TCD
' and HCD in a fixed list of tables. It first tries an UPDATE keyed on NENDO, TCD, HCD and DIV=2,
' and falls back to an INSERT of the same values when ExecuteSql5 reports 0. The db connection is
' opened before the read loop and closed in Finally, so every Exist call and write runs while it
' is open.
Partial Public Class NanClass
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     NANFD更新 </summary>
    ''' --------------------------------------------------------------------------------
    Public Function NANFD作() As Boolean
        ' One string builder is reused for the SELECT, each UPDATE and each INSERT, and it is
        ' reset to "" before each new statement so no earlier text carries over.
        Dim strSQL As String = ""
        Dim wReader As Odbc.OdbcDataReader = Nothing
        ' ClsCommon is used only to read the offset that is added to each NENDO value in the loop
        ' below.
        Dim clsComT As New ClsCommon
        ' Refer returns a value that is widened to Long here, so NENDO plus the offset is computed
        ' as Long before being formatted as a four-digit year.
        Dim intOffset As Long = clsComT.Refer("WORK変数", "和暦西暦変換変数", "", "")

        Try
            strSQL = ""
            ' Only rows marked SEL=1 with YMKIND='2' are processed, and every statement written
            ' below uses DIV=2.
            strSQL += " SELECT * FROM SRTWKDSP"
            strSQL += "  WHERE SEL=1 AND YMKIND='2'"

            ' The connection must be open before the SELECT, and it stays open through the whole
            ' read loop because Exist and ExecuteSql5 are called while the reader is still
            ' reading.
            db.Connect("kokuho", "kokuho", "DB_PASSWORD", -1)

            ' The reader returned here is the row source for the loop, and it is disposed in
            ' Finally whether or not the loop finishes.
            wReader = db.ExecuteSql2(strSQL, -1)

            ' When there are no matching rows, nothing is updated or inserted and the function
            ' still returns True.
            If wReader.HasRows Then

                Do While wReader.Read

                    ' Holds the number of flags set to 1 for the current row, so it ends between 0
                    ' and 21 and is written to TOTAL.
                    Dim totalC As Integer = 0

                    ' Example: NENDO "5" with an offset of 2000 gives 2005, which is formatted as
                    ' "2005" and becomes "2005/01/01", so the date is always January 1 of the
                    ' computed year. A NENDO that is not an integer makes Integer.Parse throw, and
                    ' the error is rethrown from the Catch below.
                    Dim wYear As DateTime = (Integer.Parse(wReader("NENDO")) + intOffset).ToString("0000") & "/01/01"

                    strSQL = ""
                    strSQL += "UPDATE 月年有無表"
                    ' The DateTime is converted back to text here, and the same text is used in
                    ' the WHERE clause and in every Exist condition, so the match key and the flag
                    ' lookups agree.
                    strSQL += "   SET NENDO = '" & wYear & "'"     '-----→  YYYY/MM/DD
                    strSQL += "      ,TUKI  = Null"
                    strSQL += "      ,TCD   = " & Integer.Parse(wReader("TCD"))
                    '順位
                    strSQL += "      ,順位  = "
                    If wReader("HCD") = 0 Then
                        strSQL += "3"
                    ElseIf wReader("HCD") = 888 Then
                        strSQL += "2"
                    ElseIf wReader("HCD") >= 900 And wReader("hcd") <= 999 Then
                        strSQL += "1"
                    Else
                        strSQL += "0"
                    End If

                    strSQL += "      ,HCD   = " & Integer.Parse(wReader("HCD"))
                    strSQL += "      ,DIV   = 2"

                    ' Each FLGnn column is tied to one table: FLG01 to NENA0, FLG02 to NENB0, and
                    ' so on through FLG21 to NENB02. It is set to 1 only when Exist returns True
                    ' for the condition NENDO, TCD and HCD equal to the current row's values.
                    strSQL += "      ,FLG01 = "
                    ' The condition string passed to Exist is built the same way for all 21 flags,
                    ' and only the table name changes, so a new flag needs only a new table name
                    ' plus matching entries in both the UPDATE and the INSERT branches.
                    If Exist(1, "NENA0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG02 = "
                    If Exist(1, "NENB0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG03 = "
                    If Exist(1, "NENB2", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG04 = "
                    If Exist(1, "NENC0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG05 = "
                    If Exist(1, "NEND0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG06 = "
                    If Exist(1, "NENE0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG07 = "
                    If Exist(1, "NENF0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG08 = "
                    If Exist(1, "NENG0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG09 = "
                    If Exist(1, "NENB3", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG10 = "
                    If Exist(1, "NENE2", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG11 = "
                    If Exist(1, "NENE3", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG12 = "
                    If Exist(1, "NENC02", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG13 = "
                    If Exist(1, "NENC03", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG14 = "
                    If Exist(1, "NENC04", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG15 = "
                    If Exist(1, "NENF02", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG16 = "
                    If Exist(1, "NENF03", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG17 = "
                    If Exist(1, "NENF04", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG18 = "
                    If Exist(1, "NENB4", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG19 = "
                    If Exist(1, "NENC05", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG20 = "
                    If Exist(1, "NENF05", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If
                    strSQL += "      ,FLG21 = "
                    If Exist(1, "NENB02", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                        strSQL += "1"
                        totalC += 1
                    Else
                        strSQL += "0"
                    End If

                    ' TOTAL is the count of flags set to 1 in this statement. For example, if only
                    ' NENA0 and NENC0 return True, FLG01 and FLG04 are 1 and TOTAL is 2.
                    strSQL += "      ,TOTAL = " & totalC

                    ' 削除後TOTAL is reset to 0 on every run, in both the UPDATE and the INSERT
                    ' branches.
                    strSQL += "      ,削除後TOTAL = 0"
                    ' The UPDATE matches on NENDO, TCD, HCD and DIV=2, so an existing row for the
                    ' same key is rewritten in full rather than a second row being added.
                    strSQL += " WHERE NENDO = '" & wYear & "'"
                    strSQL += "   AND TCD   = " & Integer.Parse(wReader("TCD"))
                    strSQL += "   AND HCD   = " & Integer.Parse(wReader("HCD"))
                    strSQL += "   AND DIV   = 2"

                    ' When 0 is returned, the same row is built as an INSERT. Together with the
                    ' UPDATE above, this leaves one row per NENDO, TCD and HCD with DIV=2 after
                    ' processing, assuming the key did not already have duplicates.
                    If db.ExecuteSql5(strSQL, -1) = 0 Then '該当データがない場合は、Insertへ

                        '更新は 0  件　なら インサートする 
                        totalC = 0
                        strSQL = ""

                        ' The column list and the VALUES list must stay in the same order: NENDO,
                        ' TUKI, TCD, 順位, HCD, DIV, then FLG01 to FLG21, TOTAL and 削除後TOTAL, for 29
                        ' entries on each side.
                        strSQL += "INSERT INTO 月年有無表"
                        strSQL += "  ("
                        strSQL += "   NENDO"
                        strSQL += "   ,TUKI"
                        strSQL += "   ,TCD"
                        strSQL += "   ,順位"
                        strSQL += "   ,HCD"
                        strSQL += "   ,DIV"
                        strSQL += "   ,FLG01"
                        strSQL += "   ,FLG02"
                        strSQL += "   ,FLG03"
                        strSQL += "   ,FLG04"
                        strSQL += "   ,FLG05"
                        strSQL += "   ,FLG06"
                        strSQL += "   ,FLG07"
                        strSQL += "   ,FLG08"
                        strSQL += "   ,FLG09"
                        strSQL += "   ,FLG10"
                        strSQL += "   ,FLG11"
                        strSQL += "   ,FLG12"
                        strSQL += "   ,FLG13"
                        strSQL += "   ,FLG14"
                        strSQL += "   ,FLG15"
                        strSQL += "   ,FLG16"
                        strSQL += "   ,FLG17"
                        strSQL += "   ,FLG18"
                        strSQL += "   ,FLG19"
                        strSQL += "   ,FLG20"
                        strSQL += "   ,FLG21"
                        strSQL += "   ,TOTAL"
                        strSQL += "   ,削除後TOTAL"
                        strSQL += ") Values  ("
                        strSQL += "'" & wYear & "'"
                        ' TUKI is written as Null, the same as in the UPDATE, so these rows carry
                        ' only the year date and no month.
                        strSQL += ",Null"
                        strSQL += "," & Integer.Parse(wReader("TCD"))
                        ' The comma is written before the rank digit, which is picked by the same
                        ' HCD rules as in the UPDATE branch, so both branches store the same 順位
                        ' for a given HCD.
                        strSQL += ","
                        If wReader("HCD") = 0 Then
                            strSQL += "3"
                        ElseIf wReader("HCD") = 888 Then
                            strSQL += "2"
                        ElseIf wReader("HCD") >= 900 And wReader("hcd") <= 999 Then
                            strSQL += "1"
                        Else
                            strSQL += "0"
                        End If
                        strSQL += "," & Integer.Parse(wReader("HCD"))
                        ' DIV is fixed at 2 to match the key used by the UPDATE, so a second run
                        ' finds this row through the UPDATE instead of inserting again.
                        strSQL += ",2"
                        ' The flags here go through the tables in the same order as FLG01 to FLG21
                        ' in the column list, and each value is prefixed with a comma because the
                        ' preceding DIV value closed its own entry.
                        If Exist(1, "NENA0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENB0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENB2", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENC0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NEND0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENE0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENF0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENG0", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENB3", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENE2", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENE3", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENC02", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENC03", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENC04", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENF02", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENF03", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENF04", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENB4", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENC05", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENF05", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        If Exist(1, "NENB02", "HCD", "NENDO = '" & wYear & "' And TCD = " & Integer.Parse(wReader("TCD")) & " And HCD = " & Integer.Parse(wReader("HCD"))) Then
                            strSQL += ",1"
                            totalC += 1
                        Else
                            strSQL += ",0"
                        End If
                        ' The recomputed total follows FLG21 and is then followed by 0 for
                        ' 削除後TOTAL, which closes the 29 values.
                        strSQL += "," & totalC
                        strSQL += ",0"
                        strSQL += ")"

                        ' The row count from the INSERT is not checked; a failed statement
                        ' surfaces as an exception and is handled by the Catch below.
                        db.ExecuteSql5(strSQL, -1)
                    End If
                Loop

            End If



        Catch ex As Exception
            ' Any error from parsing, the SELECT, Exist or either write is wrapped with the method
            ' name as a prefix and the original as the inner exception, so the caller never
            ' receives False.
            Throw New Exception("NANFD作 " & ex.Message, ex)
        Finally
            ' The reader is disposed before the disconnect, and both run on success and on
            ' failure, so the connection opened at the start is always closed.
            If wReader IsNot Nothing Then wReader.Dispose()
            db.Disconnect()
        End Try

        ' True is returned only after every selected row has been processed without an exception.
        Return True

    End Function
End Class
