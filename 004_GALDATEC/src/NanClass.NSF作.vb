' Creates, resets and updates DIV 'N' status rows in 状況F, 状況県F and the work table 状況WK over ODBC.
' Every method follows the same shape. It connects through the shared db field, reads candidate
' rows with ExecuteSql2, then issues one UPDATE or INSERT per row with ExecuteSql5, and
' disconnects in Finally. NSK作 creates the HCD 0 row in 状況県F and NSK件 copies 状況F rows into 状況WK.
' NSK更 derives 状況県F flags from 状況F and 状況WK, NSK印 and NSK完 stamp the HCD 0 row, and NSF作, NSKCL
' and NSKCLF upsert or reset rows in bulk. Each method returns True or throws an exception whose
' message starts with the method name.
Imports System.Data.Odbc

Partial Public Class NanClass
    ''' <summary>
    ''' Connection wrapper shared by every method of the class; each method connects it and then
    ''' disconnects it in Finally, so two of these methods must not run at the same time on one
    ''' instance.
    ''' </summary>
    Dim db As OdbcDbIf

    ''' <summary>
    ''' Upserts one 状況F row for each SRTWKDSP row with SEL=1 and YMKIND='2'; when g形式 is 1, 印刷F,
    ''' ﾌﾛｯﾋﾟｨF and 完了F are set to 1 with today's date and time, and for any other value they are
    ''' set to 0 with Null dates and times.
    ''' </summary>
    Public Function NSF作(ByVal g形式 As Int32) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon
        ' Offset read through ClsCommon.Refer and added to each NENDO value below; CLng throws if
        ' the stored value is not numeric, and that happens before the Try block, so the exception
        ' is not wrapped.
        Dim sWrk變 As Long = CLng(ClsCmn.Refer("WORK変数", "和暦西暦変換変数", "", ""))

        Try
            strSQL = ""
            strSQL &= " SELECT * FROM SRTWKDSP"
            strSQL &= "  WHERE SEL=1 AND YMKIND='2'"
            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                While dr.Read

                    ' The year is the NENDO column plus the offset, padded to four digits. For
                    ' example, NENDO 30 with offset 0 gives "0030/01/01", and NENDO 5 with offset
                    ' 2000 gives "2005/01/01". CDate parses the result with the current culture.
                    Dim dNENDO As Date = CDate((Integer.Parse(CStr(dr("NENDO"))) + sWrk變).ToString("0000") & "/01/01")

                    strSQL = ""
                    strSQL &= "UPDATE 状況F"
                    ' The Date is turned into text with the current culture's default format, so
                    ' the database must accept that format; the WHERE clause and the INSERT below
                    ' rely on the same text.
                    strSQL &= "   SET NENDO = '" & dNENDO & "'"
                    strSQL &= "      ,TUKI  = Null"
                    ' The TCD written by the UPDATE comes from a Refer2 lookup in 保険者マスタ keyed by
                    ' this row's HCD, while the WHERE clause matches on the TCD stored in
                    ' SRTWKDSP.
                    strSQL &= "      ,TCD   = " & CStr(ClsCmn.Refer2("保険者マスタ", "TCD", "HCD=" & Integer.Parse(CStr(dr("HCD"))), ""))
                    strSQL &= "      ,HCD   = " & dr("HCD")
                    strSQL &= "      ,DIV   = 'N'"
                    strSQL &= "      ,前処理F = 1"
                    strSQL &= "      ,画面F   = 1"
                    strSQL &= "      ,更新F   = 1"
                    strSQL &= "      ,ﾁｪｯｸF   = 1"
                    strSQL &= "      ,ﾁｪｯｸ未F = 0"
                    ' For 印刷F and for each later field that depends on g形式, only the value 1
                    ' selects the "done" values; 0, 2 or any other number falls to the cleared
                    ' values.
                    strSQL &= "      ,印刷F   = "
                    If g形式 = 1 Then
                        strSQL &= "1"
                    Else
                        strSQL &= "0"
                    End If
                    strSQL &= "      ,集計F   = 0"
                    strSQL &= "      ,ﾌﾛｯﾋﾟｨF = "
                    If g形式 = 1 Then
                        strSQL &= "1"
                    Else
                        strSQL &= "0"
                    End If
                    strSQL &= "      ,完了F   = "
                    If g形式 = 1 Then
                        strSQL &= "1"
                    Else
                        strSQL &= "0"
                    End If
                    strSQL &= "      ,ﾁｪｯｸ日付 = "
                    If g形式 = 1 Then
                        ' Today is concatenated with its default string form and the time with
                        ' ToLongTimeString, both culture-dependent, and each is called separately,
                        ' so the check and print stamps can differ if the clock passes midnight
                        ' between calls.
                        strSQL &= "'" & System.DateTime.Today & "'"
                    Else
                        strSQL &= "Null"
                    End If
                    strSQL &= "      ,ﾁｪｯｸ時間 = "
                    If g形式 = 1 Then
                        strSQL &= "'" & DateTime.Now.ToLongTimeString() & "'"
                    Else
                        strSQL &= "Null"
                    End If
                    strSQL &= "      ,印刷日付 = "
                    If g形式 = 1 Then
                        strSQL &= "'" & System.DateTime.Today & "'"
                    Else
                        strSQL &= "Null"
                    End If
                    strSQL &= "      ,印刷時間 = "
                    If g形式 = 1 Then
                        strSQL &= "'" & DateTime.Now.ToLongTimeString() & "'"
                    Else
                        strSQL &= "Null"
                    End If
                    ' The row key is NENDO, TCD, HCD and DIV 'N'; Integer.Parse throws on a blank
                    ' or non-numeric TCD or HCD, which aborts the whole loop through the Catch
                    ' below.
                    strSQL &= " WHERE NENDO = '" & dNENDO & "'"
                    strSQL &= "   AND TCD  = " & Integer.Parse(CStr(dr("TCD")))
                    strSQL &= "   AND HCD  = " & Integer.Parse(CStr(dr("HCD")))
                    strSQL &= "   AND DIV  = 'N'"

                    ' A return of 0 from the UPDATE is taken to mean no row matched, and only then
                    ' is a new row inserted with the same field values, so repeated runs update
                    ' rows instead of duplicating them.
                    If db.ExecuteSql5(strSQL, -1) = 0 Then
                        strSQL = ""
                        strSQL &= "INSERT INTO 状況F"
                        strSQL &= "  ("
                        strSQL &= "   NENDO"
                        strSQL &= "  ,TUKI"
                        strSQL &= "  ,TCD"
                        strSQL &= "  ,HCD"
                        strSQL &= "  ,DIV"
                        strSQL &= "  ,前処理F"
                        strSQL &= "  ,画面F"
                        strSQL &= "  ,更新F"
                        strSQL &= "  ,ﾁｪｯｸF"
                        strSQL &= "  ,ﾁｪｯｸ未F"
                        strSQL &= "  ,印刷F"
                        strSQL &= "  ,集計F"
                        strSQL &= "  ,ﾌﾛｯﾋﾟｨF"
                        strSQL &= "  ,完了F"
                        strSQL &= "  ,ﾁｪｯｸ日付"
                        strSQL &= "  ,ﾁｪｯｸ時間"
                        strSQL &= "  ,印刷日付"
                        strSQL &= "  ,印刷時間"
                        strSQL &= ") Values  ("
                        strSQL &= "'" & dNENDO & "'"
                        strSQL &= ",Null"
                        ' The INSERT takes TCD directly from the SRTWKDSP row, not from the 保険者マスタ
                        ' lookup used in the UPDATE.
                        strSQL &= "," & Integer.Parse(CStr(dr("TCD")))
                        strSQL &= "," & Integer.Parse(CStr(dr("HCD")))
                        strSQL &= ",'N'"
                        strSQL &= ",1"
                        strSQL &= ",1"
                        strSQL &= ",1"
                        strSQL &= ",1"
                        strSQL &= ",0"
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "1"
                        Else
                            strSQL &= "0"
                        End If
                        strSQL &= ",0"
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "1"
                        Else
                            strSQL &= "0"
                        End If
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "1"
                        Else
                            strSQL &= "0"
                        End If
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "'" & System.DateTime.Today & "'"
                        Else
                            strSQL &= "Null"
                        End If
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "'" & DateTime.Now.ToLongTimeString() & "'"
                        Else
                            strSQL &= "Null"
                        End If
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "'" & System.DateTime.Today & "'"
                        Else
                            strSQL &= "Null"
                        End If
                        strSQL &= ","
                        If g形式 = 1 Then
                            strSQL &= "'" & DateTime.Now.ToLongTimeString() & "'"
                        Else
                            strSQL &= "Null"
                        End If
                        strSQL &= ")"
                        db.ExecuteSql5(strSQL, -1)
                    End If
                End While
            End If

            dr.Dispose()

        Catch ex As Exception
            ' Any failure, including one inside the read loop, is rethrown with the method name
            ' prefixed and the original exception kept as InnerException; rows already written
            ' stay written.
            Throw New Exception("NSF作 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        ' The result is always True; callers learn of failure only through the exception.
        Return True
    End Function

    ''' <summary>
    ''' Resets every flag to 0 and every date and time to Null on the 状況県F rows for gNENDO, gTCD and
    ''' DIV 'N', but only for rows whose joined 報告マスタ entry for gHCD has N_ADD equal to 1.
    ''' </summary>
    Public Function NSKCL(ByVal gTCD As Int32, ByVal gHCD As Int32, ByVal gNENDO As Date) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon

        Try
            strSQL = ""
            strSQL &= " SELECT t1.*,t2.N_ADD"
            strSQL &= "  FROM 状況県F As t1"
            strSQL &= "      ,報告マスタ As t2"
            strSQL &= " WHERE t1.NENDO = '" & gNENDO & "'"
            strSQL &= "   AND t1.TCD   = " & gTCD
            strSQL &= "   AND t1.DIV  = 'N'"
            ' The join on TCD with t2.HCD fixed to gHCD returns each 状況県F row once for each
            ' matching 報告マスタ row; with no match, nothing is read and nothing is reset.
            strSQL &= "   AND t1.TCD = t2.TCD"
            strSQL &= "   AND t2.HCD  = " & gHCD
            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                While dr.Read

                    ' Only N_ADD = 1 triggers the reset; 0, any other number and DBNull leave the
                    ' row unchanged.
                    If dr("N_ADD") = 1 Then

                        strSQL = ""
                        strSQL &= "UPDATE 状況県F"
                        strSQL &= "   SET 保険者F = 0"
                        strSQL &= "      ,ﾁｪｯｸF   = 0"
                        strSQL &= "      ,ﾁｪｯｸ未F = 0"
                        strSQL &= "      ,集計F   = 0"
                        strSQL &= "      ,印刷F   = 0"
                        strSQL &= "      ,ﾌﾛｯﾋﾟｨF = 0"
                        strSQL &= "      ,完了F   = 0"
                        strSQL &= "      ,ﾁｪｯｸ日付 = Null"
                        strSQL &= "      ,ﾁｪｯｸ時間 = Null"
                        strSQL &= "      ,印刷日付 = Null"
                        strSQL &= "      ,印刷時間 = Null"
                        ' The UPDATE is keyed on the row's own NENDO, TCD and HCD, so it resets
                        ' only the row just read.
                        strSQL &= " WHERE NENDO = '" & dr("NENDO") & "'"
                        strSQL &= "   AND TCD   = " & dr("TCD")
                        strSQL &= "   AND HCD   = " & dr("HCD")
                        strSQL &= "   AND DIV   = 'N'"
                        db.ExecuteSql5(strSQL, -1)

                    End If
                End While
            End If

            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSKCL " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Same reset as NSKCL, applied to every 状況県F row of gTCD whose NENDO matches the 年度 of an
    ''' SRTWKDSP row with SEL=1 and the same TCD.
    ''' </summary>
    Public Function NSKCLF(ByVal gTCD As Int32) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon


        Try
            db.Connect("kokuho", "kokuho", "<password>", -1)
            strSQL = ""
            strSQL &= " SELECT t1.*,t2.SEL"
            strSQL &= "  FROM 状況県F  As t1"
            strSQL &= "      ,SRTWKDSP As t2"
            strSQL &= " WHERE t1.NENDO = t2.年度"
            strSQL &= "   AND t1.TCD  = " & gTCD
            ' SRTWKDSP.TCD is compared through TO_NUMBER with a two-digit mask, so a TCD value
            ' longer than two digits or non-numeric makes the query fail.
            strSQL &= "   AND t1.TCD  = TO_NUMBER(t2.TCD,'99')"
            strSQL &= "   AND t1.DIV  = 'N'"
            strSQL &= "   AND t2.SEL  = 1"
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                While dr.Read
                    strSQL = ""
                    strSQL &= "UPDATE 状況県F"
                    strSQL &= "   SET 保険者F = 0"
                    strSQL &= "      ,ﾁｪｯｸF   = 0"
                    strSQL &= "      ,ﾁｪｯｸ未F = 0"
                    strSQL &= "      ,集計F   = 0"
                    strSQL &= "      ,印刷F   = 0"
                    strSQL &= "      ,ﾌﾛｯﾋﾟｨF = 0"
                    strSQL &= "      ,完了F   = 0"
                    strSQL &= "      ,ﾁｪｯｸ日付 = Null"
                    strSQL &= "      ,ﾁｪｯｸ時間 = Null"
                    strSQL &= "      ,印刷日付 = Null"
                    strSQL &= "      ,印刷時間 = Null"
                    strSQL &= " WHERE NENDO = '" & dr("NENDO") & "'"
                    strSQL &= "   AND TCD  = " & dr("TCD")
                    ' HCD is not part of this key, so one UPDATE resets every HCD row of that year
                    ' and TCD; when several selected rows share the key, the same reset simply
                    ' runs again.
                    strSQL &= "   AND DIV  = 'N'"
                    db.ExecuteSql5(strSQL, -1)
                End While
            End If

            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSKCLF " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Stamps today's date and the current time as 印刷日付 and 印刷時間 on the HCD 0 row of 状況県F for
    ''' gNENDO and gTCD; no other field changes.
    ''' </summary>
    Public Function NSK印(ByVal gTCD As Int32, ByVal gNENDO As Date) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon

        Try

            strSQL = ""
            strSQL &= " SELECT t1.*"
            strSQL &= "  FROM 状況県F  As t1"
            strSQL &= " WHERE t1.NENDO = '" & gNENDO & "'"
            strSQL &= "   AND t1.TCD   = " & gTCD
            ' HCD 0 is the row NSK作 inserts; if NSK作 has not run for this year and TCD, nothing is
            ' found and nothing is stamped.
            strSQL &= "   AND t1.HCD   = 0"
            strSQL &= "   AND t1.DIV   = 'N'"
            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                While dr.Read

                    strSQL = ""
                    strSQL &= "UPDATE 状況県F"
                    strSQL &= "   SET 印刷日付 = '" & System.DateTime.Today & "'"
                    strSQL &= "      ,印刷時間 = '" & DateTime.Now.ToLongTimeString() & "'"
                    strSQL &= " WHERE NENDO = '" & dr("NENDO") & "'"
                    strSQL &= "   AND TCD  = " & dr("TCD")
                    strSQL &= "   AND HCD  = 0"
                    strSQL &= "   AND DIV  = 'N'"
                    db.ExecuteSql5(strSQL, -1)

                End While
            End If

            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSK印 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Copies ﾌﾛｯﾋﾟｨF into 完了F on the HCD 0 row of 状況県F for gNENDO and gTCD.
    ''' </summary>
    Public Function NSK完(ByVal gTCD As Int32, ByVal gNENDO As Date) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon

        Try

            strSQL = ""
            strSQL &= " SELECT t1.*"
            strSQL &= "  FROM 状況県F  As t1"
            strSQL &= " WHERE t1.NENDO = '" & gNENDO & "'"
            strSQL &= "   AND t1.TCD  = " & gTCD
            strSQL &= "   AND t1.HCD  = 0"
            strSQL &= "   AND t1.DIV  = 'N'"
            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                While dr.Read
                    strSQL = ""
                    strSQL &= "UPDATE 状況県F"
                    ' The value is concatenated without quotes, so a DBNull ﾌﾛｯﾋﾟｨF produces an
                    ' incomplete SET clause and the UPDATE fails into the Catch.
                    strSQL &= "   SET 完了F = " & dr("ﾌﾛｯﾋﾟｨF")
                    strSQL &= " WHERE NENDO = '" & dr("NENDO") & "'"
                    strSQL &= "   AND TCD   = " & dr("TCD")
                    strSQL &= "   AND HCD   = 0"
                    strSQL &= "   AND DIV   = 'N'"
                    db.ExecuteSql5(strSQL, -1)

                End While
            End If

            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSK完 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds 状況WK from the 状況F rows of gNENDO and gTCD whose HCD is between 1 and 887 and whose
    ''' 報告マスタ N_ADD is not 0, copying NENDO, TUKI, TCD, HCD and 印刷F.
    ''' </summary>
    Public Function NSK件(ByVal gTCD As Int32, ByVal gNENDO As Date) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon

        Try

            strSQL = ""
            strSQL &= " SELECT t1.*"
            strSQL &= "  FROM 状況F       As t1"
            strSQL &= " WHERE t1.NENDO = '" & gNENDO & "'"
            strSQL &= "   AND t1.TCD  = " & gTCD
            strSQL &= "   AND t1.HCD  between 1 and 887 "
            strSQL &= "   AND t1.DIV  = 'N'"
            ' When no 報告マスタ row exists, the subquery yields NULL and NULL<>0 is not true, so that
            ' 状況F row is left out; more than one matching 報告マスタ row makes the subquery fail.
            strSQL &= "   AND (SELECT N_ADD FROM 報告マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)<>0"
            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)
            ' 状況WK is emptied only when at least one row was found; with an empty result, the
            ' previous contents of 状況WK stay as they were for NSK更 to read.
            If dr.HasRows Then
                strSQL = ""
                strSQL &= "DELETE FROM 状況WK"
                db.ExecuteSql5(strSQL, -1)
                While dr.Read
                    strSQL = ""
                    strSQL &= "INSERT INTO 状況WK ("
                    strSQL &= " NENDO"
                    strSQL &= ",TUKI"
                    strSQL &= ",TCD"
                    strSQL &= ",HCD"
                    strSQL &= ",印刷F"
                    strSQL &= ") Values  ("
                    ' NENDO and TUKI may be DBNull and are written as SQL Null; TCD, HCD and 印刷F
                    ' are concatenated without a null check.
                    If IsDBNull(dr("NENDO")) Then
                        strSQL &= "Null"
                    Else
                        strSQL &= " '" & dr("NENDO") & "'"
                    End If
                    If IsDBNull(dr("TUKI")) Then
                        strSQL &= ",Null"
                    Else
                        strSQL &= ",'" & dr("TUKI") & "'"
                    End If
                    strSQL &= "," & dr("TCD")
                    strSQL &= "," & dr("HCD")
                    strSQL &= "," & dr("印刷F")
                    strSQL &= ")"
                    db.ExecuteSql5(strSQL, -1)
                End While
            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSK件 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Sets 保険者F and 集計F on every 状況県F row of gNENDO and gTCD from 状況F and 状況WK, and either clears
    ''' or rewrites the remaining flags and stamps. 状況WK is read as NSK件 last left it.
    ''' </summary>
    Public Function NSK更(ByVal gTCD As Int32, ByVal gNENDO As Date) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon

        Try
            strSQL = ""
            strSQL &= " SELECT t1.*"
            strSQL &= "  FROM 状況県F As t1"
            strSQL &= " WHERE NENDO = '" & gNENDO & "'"
            strSQL &= "   AND TCD  = " & gTCD
            strSQL &= "   AND DIV  = 'N'"
            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)

            If dr.HasRows Then
                While dr.Read

                    ' 処理F becomes 1 only when 状況F has DIV 'N' rows for this TCD and year and no
                    ' 状況WK row for them has 印刷F=0; every other field below branches on it.
                    Dim 処理F As Int32 = 0
                    Dim wNENDO As Date = dr("NENDO")
                    strSQL = ""
                    strSQL &= "UPDATE 状況県F"
                    strSQL &= "   SET 保険者F = "
                    ' For example, if 状況F has rows for TCD 13 and that year and every matching
                    ' 状況WK row has 印刷F=1, then 保険者F becomes 1. If one of those 状況WK rows has
                    ' 印刷F=0, or 状況F has no row, 保険者F becomes 0.
                    If Exist(1, "状況F", "NENDO", "TCD=" & dr("TCD") & " AND DIV='N' AND NENDO='" & wNENDO & "'") Then
                        If Exist(1, "状況WK", "印刷F", "NENDO = '" & dr("NENDO") & "' AND TCD=" & dr("TCD") & " AND 印刷F=0") Then
                            strSQL &= "0"
                        Else
                            strSQL &= "1"
                            処理F = 1
                        End If
                    Else
                        strSQL &= "0"
                    End If

                    strSQL &= "      ,集計F = "
                    ' The same two Exist checks run again for 集計F, so it receives the same value
                    ' as 保険者F unless the tables change between the calls.
                    If Exist(1, "状況F", "NENDO", "TCD=" & dr("TCD") & " AND DIV='N' AND NENDO='" & wNENDO & "'") Then
                        If Exist(1, "状況WK", "印刷F", "NENDO = '" & dr("NENDO") & "' AND TCD=" & dr("TCD") & " AND 印刷F=0") Then
                            strSQL &= "0"
                        Else
                            strSQL &= "1"
                        End If
                    Else
                        strSQL &= "0"
                    End If

                    strSQL &= "      ,ﾁｪｯｸF = "
                    ' When 処理F is 1, ﾁｪｯｸF and the fields after it are written back with their
                    ' current values, which leaves them unchanged; when it is 0, they are cleared
                    ' to 0.
                    If 処理F = 0 Then
                        strSQL &= "0"
                    Else
                        strSQL &= dr("ﾁｪｯｸF")
                    End If
                    strSQL &= "      ,ﾁｪｯｸ未F ="
                    If 処理F = 0 Then
                        strSQL &= "0"
                    Else
                        strSQL &= dr("ﾁｪｯｸ未F")
                    End If
                    strSQL &= "      ,印刷F   = "
                    If 処理F = 0 Then
                        strSQL &= "0"
                    Else
                        strSQL &= dr("印刷F")
                    End If
                    strSQL &= "      ,ﾌﾛｯﾋﾟｨF = "
                    If 処理F = 0 Then
                        strSQL &= "0"
                    Else
                        strSQL &= dr("ﾌﾛｯﾋﾟｨF")
                    End If
                    strSQL &= "      ,完了F   = "
                    If 処理F = 0 Then
                        strSQL &= "0"
                    Else
                        strSQL &= dr("完了F")
                    End If
                    ' Stored date and time values are written back through ToString, which uses
                    ' the current culture's format, and DBNull stays Null.
                    If 処理F = 0 Then
                        strSQL &= "      ,ﾁｪｯｸ日付 = Null"
                    ElseIf Not IsDBNull(dr("ﾁｪｯｸ日付")) Then
                        strSQL &= "      ,ﾁｪｯｸ日付 = '" & dr("ﾁｪｯｸ日付").ToString() & "'"
                    Else
                        strSQL &= "      ,ﾁｪｯｸ日付 = Null"
                    End If

                    If 処理F = 0 Then
                        strSQL &= "      ,ﾁｪｯｸ時間 = Null"
                    ElseIf Not IsDBNull(dr("ﾁｪｯｸ時間")) Then
                        strSQL &= "      ,ﾁｪｯｸ時間 = '" & dr("ﾁｪｯｸ時間").ToString() & "'"
                    Else
                        strSQL &= "      ,ﾁｪｯｸ時間 = Null"
                    End If

                    If 処理F = 0 Then
                        strSQL &= "      ,印刷日付 = Null"
                    ElseIf Not IsDBNull(dr("印刷日付")) Then
                        strSQL &= "      ,印刷日付 = '" & dr("印刷日付").ToString() & "'"
                    Else
                        strSQL &= "      ,印刷日付 = Null"
                    End If

                    If 処理F = 0 Then
                        strSQL &= "      ,印刷時間 = Null"
                    ElseIf Not IsDBNull(dr("印刷時間")) Then
                        strSQL &= "      ,印刷時間 = '" & dr("印刷時間").ToString() & "'"
                    Else
                        strSQL &= "      ,印刷時間 = Null"
                    End If

                    strSQL &= " WHERE NENDO = '" & dr("NENDO") & "'"
                    strSQL &= "   AND TCD   = " & dr("TCD")
                    ' The key includes HCD, so each 状況県F row of the year and TCD gets its own
                    ' UPDATE, yet all of them see the same Exist results.
                    strSQL &= "   AND HCD   = " & dr("HCD")
                    strSQL &= "   AND DIV   = 'N'"
                    db.ExecuteSql5(strSQL, -1)

                End While
            End If

            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSK更 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Inserts the initial HCD 0 row into 状況県F for gNENDO and gTCD, with every flag 0 and every
    ''' date and time Null, provided 都道府県ﾏｽﾀ contains gTCD.
    ''' </summary>
    Public Function NSK作(ByVal gTCD As Int32, ByVal gNENDO As Date) As Boolean
        Dim strSQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim ClsCmn As New ClsCommon

        Try

            strSQL = ""
            strSQL &= " SELECT * FROM 都道府県ﾏｽﾀ as t1"
            strSQL &= "  WHERE TCD=" & gTCD
            ' NOT EXISTS skips the insert when any DIV 'N' row for this year and TCD already
            ' exists, whatever its HCD, so calling this method again adds no duplicate.
            strSQL &= "    AND NOT EXISTS(SELECT TCD FROM 状況県F WHERE NENDO='" & gNENDO & "' AND TCD=t1.TCD AND DIV='N')"

            db.Connect("kokuho", "kokuho", "<password>", -1)
            dr = db.ExecuteSql2(strSQL, -1)
            If dr.HasRows Then
                While dr.Read
                    strSQL = ""
                    strSQL &= "INSERT INTO 状況県F"
                    strSQL &= "  ("
                    strSQL &= "   NENDO"
                    strSQL &= "  ,TUKI"
                    strSQL &= "  ,TCD"
                    strSQL &= "  ,HCD"
                    strSQL &= "  ,DIV"
                    strSQL &= "  ,保険者F"
                    strSQL &= "  ,ﾁｪｯｸF"
                    strSQL &= "  ,ﾁｪｯｸ未F"
                    strSQL &= "  ,集計F"
                    strSQL &= "  ,印刷F"
                    strSQL &= "  ,ﾌﾛｯﾋﾟｨF"
                    strSQL &= "  ,完了F"
                    strSQL &= "  ,ﾁｪｯｸ日付"
                    strSQL &= "  ,ﾁｪｯｸ時間"
                    strSQL &= "  ,印刷日付"
                    strSQL &= "  ,印刷時間"
                    strSQL &= ") Values  ("
                    strSQL &= "'" & gNENDO & "'"
                    strSQL &= ",Null"
                    strSQL &= "," & dr("TCD")
                    ' HCD 0 marks this row as the one NSK印 and NSK完 select by HCD = 0.
                    strSQL &= ",0"
                    strSQL &= ",'N'"
                    strSQL &= ",0"
                    strSQL &= ",0"
                    strSQL &= ",0"
                    strSQL &= ",0"
                    strSQL &= ",0"
                    strSQL &= ",0"
                    strSQL &= ",0"
                    strSQL &= ",Null"
                    strSQL &= ",Null"
                    strSQL &= ",Null"
                    strSQL &= ",Null"
                    strSQL &= ")"
                    db.ExecuteSql5(strSQL, -1)
                End While
            End If
            dr.Dispose()

        Catch ex As Exception
            Throw New Exception("NSK作 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try

        Return True
    End Function

End Class
