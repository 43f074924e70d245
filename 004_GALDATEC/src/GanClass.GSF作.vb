' Maintains monthly status rows of division 'G' in two tables: per-code rows in 状況F and prefecture
' rows in 状況県F, each with flag columns and check and print date and time stamps. Every method
' builds its SQL text by concatenation, connects the shared db object, and reads driving rows
' through an OdbcDataReader. It then issues one UPDATE, INSERT or DELETE for each row read, and
' disconnects and disposes db in Finally. GSK作 creates the prefecture row with HCD 0 when it is
' missing, GSK件 refills the work table 状況WK from 状況F, and GSK更 derives the prefecture flags from
' 状況F and 状況WK, so GSK件 must run before GSK更 for the same prefecture and month. Every method
' returns True when it completes; a failure comes back as an exception whose message starts with
' the method name.
Imports System.Data.Odbc

Partial Public Class GanClass

    ''' <summary>
    ''' Upserts one 状況F row for each SRTWKDSP row selected with SEL=1 and YMKIND='1': it tries an
    ''' UPDATE first and inserts only when that returns 0. g形式 is written straight into 印刷F, ﾌﾛｯﾋﾟｨF
    ''' and 完了F. Only the value 1 stamps the check and print dates and times; any other value leaves
    ''' them Null.
    ''' </summary>
    Public Function GSF作(ByVal g形式 As Integer) As Boolean

        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon
        Dim w和暦西暦変換 As Long
        Dim w西暦 As Date
        Dim w状況F作 As Integer

        ' Offset read from the WORK変数 settings; one hundred times this value is added to the
        ' year-month number in SRTWKDSP.TUKI to form a month with a four-digit year.
        w和暦西暦変換 = Cc.Refer("WORK変数", "和暦西暦変換変数", "", "")

        Try
            SQLstr = ""
            SQLstr += " SELECT * FROM SRTWKDSP"
            SQLstr += "  WHERE SEL=1 AND YMKIND='1'"

            ' Connects the shared db for this call only; the Finally block below disconnects and
            ' disposes it whether the loop succeeds or throws.
            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    ' Builds the first day of the month. TUKI is parsed, shifted by the offset
                    ' times 100, suffixed with 01 and formatted with the numeric pattern
                    ' 0000/00/00. For example, a TUKI of 3004 with an offset of 1988 gives 3004 +
                    ' 198800 = 201804, then 20180401, then 2018/04/01, which is then converted to
                    ' a Date. A TUKI that does not parse as a number throws and ends the whole
                    ' loop.
                    w西暦 = Long.Parse((Long.Parse(dr("TUKI")) + (w和暦西暦変換 * 100)) & "01").ToString("0000/00/00")
                    SQLstr = ""
                    SQLstr += "UPDATE 状況F"
                    SQLstr += "   SET NENDO = Null"
                    ' The Date is turned back into text with the current culture's default format.
                    ' The same text goes into the WHERE clause and the INSERT, so the update test
                    ' and the insert refer to the same month.
                    SQLstr += "      ,TUKI  = '" & w西暦 & "'"
                    SQLstr += "      ,TCD   = " & dr("TCD")
                    SQLstr += "      ,HCD   = " & dr("HCD")
                    SQLstr += "      ,DIV   = 'G'"
                    ' The pre-processing, screen, update and check flags are set to 1, and the
                    ' unchecked and tally flags to 0, whatever g形式 is.
                    SQLstr += "      ,前処理F = 1"
                    SQLstr += "      ,画面F   = 1"
                    SQLstr += "      ,更新F   = 1"
                    SQLstr += "      ,ﾁｪｯｸF   = 1"
                    SQLstr += "      ,ﾁｪｯｸ未F = 0"
                    SQLstr += "      ,印刷F   = " & g形式
                    SQLstr += "      ,集計F   = 0"
                    SQLstr += "      ,ﾌﾛｯﾋﾟｨF = " & g形式
                    SQLstr += "      ,完了F   = " & g形式
                    ' Date.Today and Date.Now are read again for each stamp, so the check and
                    ' print stamps can differ if the clock crosses a second or midnight while the
                    ' string is built.
                    SQLstr += "      ,ﾁｪｯｸ日付 = "
                    If g形式 = 1 Then
                        SQLstr += "'" & Date.Today & "'"
                    Else
                        SQLstr += "Null"
                    End If
                    SQLstr += "      ,ﾁｪｯｸ時間 = "
                    If g形式 = 1 Then
                        SQLstr += "'" & Date.Now.ToLongTimeString & "'"
                    Else
                        SQLstr += "Null"
                    End If
                    SQLstr += "      ,印刷日付 = "
                    If g形式 = 1 Then
                        SQLstr += "'" & Date.Today & "'"
                    Else
                        SQLstr += "Null"
                    End If
                    SQLstr += "      ,印刷時間 = "
                    If g形式 = 1 Then
                        SQLstr += "'" & Date.Now.ToLongTimeString & "'"
                    Else
                        SQLstr += "Null"
                    End If
                    ' The key is prefecture, code, month and division G, the same values the SET
                    ' writes, so the update never moves a row to another key.
                    SQLstr += " WHERE TCD  = " & dr("TCD")
                    SQLstr += "   AND HCD  = " & dr("HCD")
                    SQLstr += "   AND TUKI = '" & w西暦 & "'"
                    SQLstr += "   AND DIV  = 'G'"

                    ' A result of 0 is taken to mean no row had this key, and only then is the row
                    ' inserted. The insert carries the same flags and stamps the update would have
                    ' written.
                    w状況F作 = db.ExecuteSql5(SQLstr, -1)
                    If w状況F作 = 0 Then
                        SQLstr = ""
                        SQLstr += "INSERT INTO 状況F"
                        SQLstr += "  ("
                        SQLstr += "   NENDO"
                        SQLstr += "  ,TUKI"
                        SQLstr += "  ,TCD"
                        SQLstr += "  ,HCD"
                        SQLstr += "  ,DIV"
                        SQLstr += "  ,前処理F"
                        SQLstr += "  ,画面F"
                        SQLstr += "  ,更新F"
                        SQLstr += "  ,ﾁｪｯｸF"
                        SQLstr += "  ,ﾁｪｯｸ未F"
                        SQLstr += "  ,印刷F"
                        SQLstr += "  ,集計F"
                        SQLstr += "  ,ﾌﾛｯﾋﾟｨF"
                        SQLstr += "  ,完了F"
                        SQLstr += "  ,ﾁｪｯｸ日付"
                        SQLstr += "  ,ﾁｪｯｸ時間"
                        SQLstr += "  ,印刷日付"
                        SQLstr += "  ,印刷時間"
                        SQLstr += ") Values  ("
                        ' Values follow the column list one to one: NENDO Null, then month,
                        ' prefecture, code, division G, four flags at 1, ﾁｪｯｸ未F 0, 印刷F g形式, 集計F 0,
                        ' then ﾌﾛｯﾋﾟｨF and 完了F g形式.
                        SQLstr += "Null"
                        SQLstr += ",'" & w西暦 & "'"
                        SQLstr += "," & dr("TCD")
                        SQLstr += "," & dr("HCD")
                        SQLstr += ",'" & "G" & "'"
                        SQLstr += "," & 1
                        SQLstr += "," & 1
                        SQLstr += "," & 1
                        SQLstr += "," & 1
                        SQLstr += "," & 0
                        SQLstr += "," & g形式
                        SQLstr += "," & 0
                        SQLstr += "," & g形式
                        SQLstr += "," & g形式
                        SQLstr += ","
                        If g形式 = 1 Then
                            SQLstr += "'" & Date.Today & "'"
                        Else
                            SQLstr += "Null"
                        End If
                        SQLstr += ","
                        If g形式 = 1 Then
                            SQLstr += "'" & Date.Now.ToLongTimeString & "'"
                        Else
                            SQLstr += "Null"
                        End If
                        SQLstr += ","
                        If g形式 = 1 Then
                            SQLstr += "'" & Date.Today & "'"
                        Else
                            SQLstr += "Null"
                        End If
                        SQLstr += ","
                        If g形式 = 1 Then
                            SQLstr += "'" & Date.Now.ToLongTimeString & "'"
                        Else
                            SQLstr += "Null"
                        End If
                        SQLstr += ")"

                        w状況F作 = db.ExecuteSql5(SQLstr, -1)
                    End If
                Loop
            End If
            ' The reader is disposed only on the success path; on failure the Finally block still
            ' disconnects and disposes db.
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSF作 " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        ' Nothing sets False; callers learn of failure only through the rethrown exception.
        Return True
    End Function

    '**************************************************
    '   該当保険者状況クリア関数                          *   2017/04/17
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '             gHCD  ：保険者コード    (Int32)      *
    '             gTUKI ：処理年月      (Date型)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSKCL(ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gTUKI As Date) As Boolean
        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        Try
            SQLstr = ""
            ' Joins the prefecture status row to 報告マスタ on TCD and HCD, so a code with no master
            ' row yields no rows and nothing is reset.
            SQLstr += " SELECT t1.*,t2.G_ADD"
            SQLstr += "  FROM 状況県F As t1"
            SQLstr += "      ,報告マスタ As t2"
            SQLstr += " WHERE t1.TCD  = " & gTCD
            SQLstr += "   AND t1.HCD  = " & gHCD
            SQLstr += "   AND t1.TUKI = '" & gTUKI & "'"
            SQLstr += "   AND t1.DIV  = 'G'"
            SQLstr += "   AND t1.TCD = t2.TCD"
            SQLstr += "   AND t1.HCD = t2.HCD"


            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    ' Only G_ADD = 1 triggers a reset; any other value leaves the row untouched.
                    ' The update key comes from the parameters, not the reader row, so several
                    ' matching rows just repeat the same reset.
                    If dr("G_ADD") = 1 Then
                        SQLstr = ""
                        SQLstr += "UPDATE 状況県F"
                        ' Clears every status flag and nulls the check and print stamps, the same
                        ' values GSK作 inserts for a new row.
                        SQLstr += "   SET 保険者F = 0"
                        SQLstr += "      ,ﾁｪｯｸF   = 0"
                        SQLstr += "      ,ﾁｪｯｸ未F = 0"
                        SQLstr += "      ,集計F   = 0"
                        SQLstr += "      ,印刷F   = 0"
                        SQLstr += "      ,ﾌﾛｯﾋﾟｨF = 0"
                        SQLstr += "      ,完了F   = 0"
                        SQLstr += "      ,ﾁｪｯｸ日付 = Null"
                        SQLstr += "      ,ﾁｪｯｸ時間 = Null"
                        SQLstr += "      ,印刷日付 = Null"
                        SQLstr += "      ,印刷時間 = Null"
                        SQLstr += " WHERE TCD  = " & gTCD
                        SQLstr += "   AND HCD  = " & gHCD
                        SQLstr += "   AND TUKI = '" & gTUKI & "'"
                        SQLstr += "   AND DIV  = 'G'"

                        db.ExecuteSql5(SQLstr, -1)

                    End If
                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSKCL " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function

    '**************************************************
    '   該当保険者CSV作成終了確認関数                     *   2015/09/25
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSKCLF(ByVal gTCD As Integer) As Boolean
        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        Try

            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)

            'SRTWKDSPを参照して処理対象データを読み込み、該当する月の処理を行う

            SQLstr = ""
            ' Reads only SEL = 1 from SRTWKDSP; the join itself limits the work to months that are
            ' selected there.
            SQLstr += " SELECT t1.*,t2.SEL"
            SQLstr += "  FROM 状況県F  As t1"
            SQLstr += "      ,SRTWKDSP As t2"
            SQLstr += " WHERE t1.TCD  = " & gTCD
            ' SRTWKDSP holds TCD as text, converted here with the two-digit pattern '99' so it can
            ' match the numeric prefecture code. Months are matched through the 年月 column.
            SQLstr += "   AND t1.TCD  = TO_NUMBER(t2.TCD,'99')"
            SQLstr += "   AND t1.TUKI = t2.年月"
            SQLstr += "   AND t1.DIV  = 'G'"
            SQLstr += "   AND t2.SEL  = 1"

            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    SQLstr = ""
                    SQLstr += "UPDATE 状況県F"
                    SQLstr += "   SET 保険者F = 0"
                    SQLstr += "      ,ﾁｪｯｸF   = 0"
                    SQLstr += "      ,ﾁｪｯｸ未F = 0"
                    SQLstr += "      ,集計F   = 0"
                    SQLstr += "      ,印刷F   = 0"
                    SQLstr += "      ,ﾌﾛｯﾋﾟｨF = 0"
                    SQLstr += "      ,完了F   = 0"
                    SQLstr += "      ,ﾁｪｯｸ日付 = Null"
                    SQLstr += "      ,ﾁｪｯｸ時間 = Null"
                    SQLstr += "      ,印刷日付 = Null"
                    SQLstr += "      ,印刷時間 = Null"
                    ' The WHERE omits HCD, so each matched row resets every division G row of that
                    ' prefecture and month, whatever its code. A month matched more than once just
                    ' repeats the same reset.
                    SQLstr += " WHERE TCD  = " & dr("TCD")
                    SQLstr += "   AND TUKI = '" & dr("TUKI") & "'"
                    SQLstr += "   AND DIV  = 'G'"

                    db.ExecuteSql5(SQLstr, -1)

                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSKCLF " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function

    '**************************************************
    '   該当府県状況印刷日更新関数                        *   2015/09/25
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '             gTUKI ：処理年月      (Date型)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSK印(ByVal gTCD As Integer, ByVal gTUKI As Date) As Boolean
        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        Try
            SQLstr = ""
            SQLstr += " SELECT t1.*"
            SQLstr += "  FROM 状況県F  As t1"
            SQLstr += " WHERE t1.TCD  = " & gTCD
            ' HCD 0 selects the prefecture row created by GSK作; if that row does not exist yet,
            ' nothing is stamped.
            SQLstr += "   AND t1.HCD  = 0"
            SQLstr += "   AND t1.TUKI = '" & gTUKI & "'"
            SQLstr += "   AND t1.DIV  = 'G'"

            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    SQLstr = ""
                    SQLstr += "UPDATE 状況県F"
                    ' Stamps only the print date and time with the current clock; the flags are
                    ' left as they are.
                    SQLstr += "   SET 印刷日付 = '" & Date.Today & "'"
                    SQLstr += "      ,印刷時間 = '" & Date.Now.ToLongTimeString & "'"
                    SQLstr += " WHERE TCD  = " & dr("TCD")
                    SQLstr += "   AND HCD  = 0"
                    SQLstr += "   AND TUKI = '" & dr("TUKI") & "'"
                    SQLstr += "   AND DIV  = 'G'"

                    db.ExecuteSql5(SQLstr, -1)

                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSK印 " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function


    '**************************************************
    '   該当府県状況完了更新関数                          *   2015/09/25
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '             gTUKI ：処理年月      (Date型)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSK完(ByVal gTCD As Integer, ByVal gTUKI As Date) As Boolean
        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        Try
            SQLstr = ""
            SQLstr += " SELECT t1.*"
            SQLstr += "  FROM 状況県F  As t1"
            SQLstr += " WHERE t1.TCD  = " & gTCD
            ' Works only on the HCD 0 prefecture row for the given month.
            SQLstr += "   AND t1.HCD  = 0"
            SQLstr += "   AND t1.TUKI = '" & gTUKI & "'"
            SQLstr += "   AND t1.DIV  = 'G'"

            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    SQLstr = ""
                    SQLstr += "UPDATE 状況県F"
                    ' 完了F is copied from the same row's ﾌﾛｯﾋﾟｨF, so 1 marks the row complete and 0
                    ' clears completion.
                    SQLstr += "   SET 完了F = " & dr("ﾌﾛｯﾋﾟｨF")
                    SQLstr += " WHERE TCD  = " & dr("TCD")
                    SQLstr += "   AND HCD  = 0"
                    SQLstr += "   AND TUKI = '" & dr("TUKI") & "'"
                    SQLstr += "   AND DIV  = 'G'"

                    db.ExecuteSql5(SQLstr, -1)

                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSK完 " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function

    '**************************************************
    '   該当都道府県状況件数更新関数                      *   2015/09/25
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '             gTUKI ：処理年月      (Date型)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSK件(ByVal gTCD As Integer, ByVal gTUKI As Date) As Boolean
        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        Try
            SQLstr = ""
            SQLstr += " SELECT t1.*"
            SQLstr += "  FROM 状況F       As t1"
            ' Reads the per-code rows for the month and prefecture with HCD from 1 to 887
            ' inclusive. Only codes whose 報告マスタ G_ADD is nonzero are kept; a code with no master
            ' row gives a Null subquery result, which the <> test rejects.
            SQLstr += " WHERE t1.TUKI = '" & gTUKI & "'"
            SQLstr += "   AND t1.TCD  = " & gTCD
            SQLstr += "   AND t1.HCD  between 1 and 887 "
            SQLstr += "   AND t1.DIV  = 'G'"
            SQLstr += "   AND (SELECT G_ADD FROM 報告マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)<>0"

            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                ' 状況WK is emptied in full, not just for this prefecture and month, and only when
                ' at least one row matched. With no match, the work table keeps whatever an
                ' earlier call left in it.
                SQLstr = ""
                SQLstr += "DELETE FROM 状況WK"

                db.ExecuteSql5(SQLstr, -1)

                Do While dr.Read
                    SQLstr = ""
                    SQLstr += "INSERT INTO 状況WK ("
                    SQLstr += " NENDO"
                    SQLstr += ",TUKI"
                    SQLstr += ",TCD"
                    SQLstr += ",HCD"
                    SQLstr += ",印刷F"
                    SQLstr += ") Values  ("
                    ' NENDO and TUKI may be Null and are then written as SQL Null; TCD, HCD and
                    ' 印刷F are inserted as bare values.
                    If IsDBNull(dr("NENDO")) Then
                        SQLstr += "Null"
                    Else
                        SQLstr += " '" & dr("NENDO") & "'"
                    End If
                    If IsDBNull(dr("TUKI")) Then
                        SQLstr += ",Null"
                    Else
                        SQLstr += ",'" & dr("TUKI") & "'"
                    End If
                    SQLstr += "," & dr("TCD")
                    SQLstr += "," & dr("HCD")
                    SQLstr += "," & dr("印刷F")
                    SQLstr += ")"

                    db.ExecuteSql5(SQLstr, -1)

                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSK件 " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function

    '**************************************************
    '   該当都道府県状況更新関数                          *   2015/09/25
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '             gTUKI ：処理年月      (Date型)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSK更(ByVal gTCD As Integer, ByVal gTUKI As Date) As Boolean
        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        ' wCNT becomes 1 only when the row qualifies for 保険者F = 1; it then decides whether the
        ' remaining flags and stamps are kept or cleared.
        Dim wCNT As Integer
        Dim wHIZUKE As String
        Dim wJIKAN As String

        Try

            SQLstr = ""
            ' Every division G row of the prefecture and month is processed, including the HCD 0
            ' row from GSK作.
            SQLstr += " SELECT t1.*"
            SQLstr += "  FROM 状況県F As t1"
            SQLstr += " WHERE TUKI = '" & gTUKI & "'"
            SQLstr += "   AND TCD  = " & gTCD
            SQLstr += "   AND DIV  = 'G'"

            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    wCNT = 0
                    SQLstr = ""
                    SQLstr += "UPDATE 状況県F"
                    SQLstr += "   SET 保険者F = "
                    ' This test needs a 'G' row for the prefecture in this same month.
                    If Exist(1, "状況F", "TUKI", "TUKI = '" & dr("TUKI") & "' And TCD=" & dr("TCD") & " And DIV='G'") Then
                        ' With a matching 状況F row, 保険者F becomes 1 only when the 状況WK test for a
                        ' row of this month and prefecture with 印刷F = 0 fails. GSK件 must have
                        ' refilled 状況WK beforehand, or this test reads stale rows.
                        If Exist(1, "状況WK", "印刷F", "TUKI = '" & dr("TUKI") & "' And TCD=" & dr("TCD") & " AND 印刷F=0") Then
                            SQLstr += "0"
                        Else
                            SQLstr += "1"
                            wCNT = 1
                        End If
                    Else
                        SQLstr += "0"
                    End If

                    SQLstr += "      ,集計F = "
                    ' 集計F repeats the same two tests, so it ends up equal to 保険者F for the row.
                    If Exist(1, "状況F", "TUKI", "TUKI = '" & dr("TUKI") & "' And TCD=" & dr("TCD") & " And DIV='G'") Then
                        If Exist(1, "状況WK", "印刷F", "TUKI = '" & dr("TUKI") & "' And TCD=" & dr("TCD") & " AND 印刷F=0") Then
                            SQLstr += "0"
                        Else
                            SQLstr += "1"
                        End If
                    Else
                        SQLstr += "0"
                    End If
                    SQLstr += "      ,ﾁｪｯｸF = "
                    ' When wCNT is 0, this flag and the ones after it are cleared to 0. Otherwise
                    ' each is written back with the value already read from the row, leaving it
                    ' unchanged.
                    If wCNT = 0 Then
                        SQLstr += "0"
                    Else
                        SQLstr &= dr("ﾁｪｯｸF")
                    End If
                    SQLstr += "      ,ﾁｪｯｸ未F ="
                    If wCNT = 0 Then
                        SQLstr += "0"
                    Else
                        SQLstr &= dr("ﾁｪｯｸ未F")
                    End If
                    SQLstr += "      ,印刷F   = "
                    If wCNT = 0 Then
                        SQLstr += "0"
                    Else
                        SQLstr &= dr("印刷F")
                    End If
                    SQLstr += "      ,ﾌﾛｯﾋﾟｨF = "
                    If wCNT = 0 Then
                        SQLstr += "0"
                    Else
                        SQLstr &= dr("ﾌﾛｯﾋﾟｨF")
                    End If
                    SQLstr += "      ,完了F   = "
                    If wCNT = 0 Then
                        SQLstr += "0"
                    Else
                        SQLstr &= dr("完了F")
                    End If
                    ' The four stamps follow the same rule: Null when wCNT is 0, otherwise the
                    ' stored value, with a stored Null kept as Null.
                    If wCNT = 0 Then
                        SQLstr += "      ,ﾁｪｯｸ日付 = Null"
                    Else
                        If Not IsDBNull(dr("ﾁｪｯｸ日付")) Then
                            ' A stored stamp is rewritten through ToString, so the literal uses
                            ' the current culture's format for whatever type the driver returned.
                            wHIZUKE = dr("ﾁｪｯｸ日付").ToString
                            SQLstr += "      ,ﾁｪｯｸ日付 = '" & wHIZUKE & "'"
                        Else
                            SQLstr += "      ,ﾁｪｯｸ日付 = Null"
                        End If
                    End If
                    If wCNT = 0 Then
                        SQLstr += "      ,ﾁｪｯｸ時間 = Null"
                    Else
                        If Not IsDBNull(dr("ﾁｪｯｸ時間")) Then
                            wJIKAN = dr("ﾁｪｯｸ時間").ToString
                            SQLstr += "      ,ﾁｪｯｸ時間 = '" & wJIKAN & "'"
                        Else
                            SQLstr += "      ,ﾁｪｯｸ時間 = Null"
                        End If
                    End If
                    If wCNT = 0 Then
                        SQLstr += "      ,印刷日付 = Null"
                    Else
                        If Not IsDBNull(dr("印刷日付")) Then
                            wHIZUKE = dr("印刷日付").ToString
                            SQLstr += "      ,印刷日付 = '" & wHIZUKE & "'"
                        Else
                            SQLstr += "      ,印刷日付 = Null"
                        End If
                    End If
                    If wCNT = 0 Then
                        SQLstr += "      ,印刷時間 = Null"
                    Else
                        If Not IsDBNull(dr("印刷時間")) Then
                            wJIKAN = dr("印刷時間").ToString
                            SQLstr += "      ,印刷時間 = '" & wJIKAN & "'"
                        Else
                            SQLstr += "      ,印刷時間 = Null"
                        End If
                    End If
                    ' The key includes the reader row's HCD, so each row updates only itself.
                    SQLstr += " WHERE TCD  = " & dr("TCD")
                    SQLstr += "   AND HCD  = " & dr("HCD")
                    SQLstr += "   AND TUKI = '" & dr("TUKI") & "'"
                    SQLstr += "   AND DIV  = 'G'"

                    db.ExecuteSql5(SQLstr, -1)

                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSK更 " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function

    '**************************************************
    '   該当都道府県状況作成関数                          *   2015/06/17
    '   パラメタ  gTCD  ：都道府県コード (Int32)      *
    '             gTUKI ：処理年月      (Date型)      *
    '   返り値    True  ：正常終了                    *
    '             False ：異常終了                    *
    '**************************************************
    Public Function GSK作(ByVal gTCD As Integer, ByVal gTUKI As Date) As Boolean

        Dim SQLstr As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim Cc As New ClsCommon

        Try

            SQLstr = ""
            ' Selects the prefecture from 都道府県ﾏｽﾀ only while 状況県F has no division G row for it in
            ' this month, so a later call adds nothing once the row exists. A prefecture code
            ' missing from the master inserts nothing.
            SQLstr += " SELECT * FROM 都道府県ﾏｽﾀ as t1"
            SQLstr += "  WHERE TCD=" & gTCD
            SQLstr += "    AND NOT EXISTS(SELECT TCD FROM 状況県F WHERE TUKI='" & gTUKI & "' AND TCD=t1.TCD AND DIV='G')"

            db.Connect(Cc.dbname, Cc.odbcuser, Cc.odbcpass, -1)
            dr = db.ExecuteSql2(SQLstr, -1)

            If dr.HasRows = True Then
                Do While dr.Read
                    SQLstr = ""
                    SQLstr += "INSERT INTO 状況県F"
                    SQLstr += "  ("
                    SQLstr += "   NENDO"
                    SQLstr += "  ,TUKI"
                    SQLstr += "  ,TCD"
                    SQLstr += "  ,HCD"
                    SQLstr += "  ,DIV"
                    SQLstr += "  ,保険者F"
                    SQLstr += "  ,ﾁｪｯｸF"
                    SQLstr += "  ,ﾁｪｯｸ未F"
                    SQLstr += "  ,集計F"
                    SQLstr += "  ,印刷F"
                    SQLstr += "  ,ﾌﾛｯﾋﾟｨF"
                    SQLstr += "  ,完了F"
                    SQLstr += "  ,ﾁｪｯｸ日付"
                    SQLstr += "  ,ﾁｪｯｸ時間"
                    SQLstr += "  ,印刷日付"
                    SQLstr += "  ,印刷時間"
                    SQLstr += ") Values  ("
                    SQLstr += "Null"
                    SQLstr += ",'" & gTUKI & "'"
                    SQLstr += "," & dr("TCD")
                    ' HCD 0 marks the prefecture row that GSK印 and GSK完 target; all seven flags
                    ' start at 0 and the four stamps at Null.
                    SQLstr += "," & 0
                    SQLstr += ",'" & "G" & "'"
                    SQLstr += "," & 0
                    SQLstr += "," & 0
                    SQLstr += "," & 0
                    SQLstr += "," & 0
                    SQLstr += "," & 0
                    SQLstr += "," & 0
                    SQLstr += "," & 0
                    SQLstr += "," & "Null"
                    SQLstr += "," & "Null"
                    SQLstr += "," & "Null"
                    SQLstr += "," & "Null"
                    SQLstr += ")"

                    db.ExecuteSql5(SQLstr, -1)

                Loop
            End If
            dr.Dispose()
        Catch ex As System.Exception
            Throw New System.Exception("GSK作 " & ex.Message, ex)
        Finally
            db.Disconnect()
            db.Dispose()
        End Try

        Return True
    End Function

End Class
