''' <summary>
''' 実績有無表・状況F（DIV='J'）の更新を画面の外から行う（給付率2）。実績削除 の JS画・JSKCL・ValidateCheckState と同じ処理を、
''' 自分で kokuho に接続して行う。
''' </summary>
Public Class ClsJan

    ''' <summary>
    ''' db is shared by every method below. JS画 opens it before each run and closes it after, so
    ''' JS画実行, JSKCL and ValidateCheckState rely on JS画 having connected first.
    ''' </summary>
    Dim cm As New ClsCommon
    Dim db As New OdbcDbIf

    ''状況Fを変更する（kokuho に接続して 実績削除.JS画 と同じ処理を行う）
    Public Function JS画(gNENDO As Date, gTCD As Integer, gHCD As Integer, gFLG As Integer _
                         , gSEL As Integer, gSHCD As Integer, gEHCD As Integer) As Boolean
        ' Connect is outside Try, so if it throws, Disconnect is not called and the exception
        ' reaches the caller unwrapped.
        db.Connect("kokuho", "kokuho", "kokuho", -1)
        Try
            Return JS画実行(gNENDO, gTCD, gHCD, gFLG, gSEL, gSHCD, gEHCD)
        Finally
            db.Disconnect()
        End Try
    End Function

    Private Function JS画実行(gNENDO As Date _
                         , gTCD As Integer _
                         , gHCD As Integer _
                         , gFLG As Integer _
                         , gSEL As Integer _
                         , gSHCD As Integer _
                         , gEHCD As Integer _
                         ) As Boolean

        Dim rs As OdbcDataReader = Nothing
        Dim rt As OdbcDataReader = Nothing

        Dim RtnVal As Boolean = False

        Dim q取得保険者 As String
        Dim q取得状況 As String

        Dim q更新 As String

        Dim log As String = ""

        Dim qCountO As Integer = 0
        Dim qCountS As Integer = 0

        ' ProcName holds the method name and prefixes log lines and rethrown messages.
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Dim f県状況 As New Boolean

        Dim pm As New ClsCommon.Param_Struct
        ' Session("Param") should hold Param_Struct. If it is empty, CType gives the default
        ' structure, gken is not "1" and the prefecture step is skipped.
        pm = CType(HttpContext.Current.Session("Param"), ClsCommon.Param_Struct)

        '       7/21  県の報告を行っていない場合は状況Fを変更しない
        If pm.gken = "1" Then
            ' The prefecture-level status is reset before any insurer row. A False result stops
            ' before any insurer row changes.
            f県状況 = JSKCL(gTCD, gNENDO)
            If f県状況 = False Then
                Return False
            End If

        End If

        q取得保険者 = ""
        q取得保険者 = q取得保険者 & "Select"
        q取得保険者 = q取得保険者 & " TCD"
        q取得保険者 = q取得保険者 & ",HCD"
        q取得保険者 = q取得保険者 & " From 保険者マスタ"
        q取得保険者 = q取得保険者 & " Where TCD =" & gTCD
        ' gSEL = 0 selects only insurer gHCD; any other value selects every SEL = 1 insurer. Both
        ' cases keep the gSHCD to gEHCD bound. For example, gSEL = 0 and gHCD = 50 with a range of
        ' 100 to 200 select nothing, and the function still returns True.
        If gSEL = 0 Then
            q取得保険者 = q取得保険者 & " And HCD =" & gHCD
        Else
            q取得保険者 = q取得保険者 & " And SEL =1"
        End If
        q取得保険者 = q取得保険者 & " And HCD Between " & gSHCD & " And " & gEHCD
        q取得保険者 = q取得保険者 & " Order By HCD"
        q取得保険者 = q取得保険者 & ";"

        Try
            rs = db.ExecuteSql2(q取得保険者, -1)

            Do Until rs.Read = False
                qCountO = qCountO + 1
                '状況F取得
                q取得状況 = "Select"
                q取得状況 = q取得状況 & " *"
                q取得状況 = q取得状況 & " From 状況F"
                q取得状況 = q取得状況 & " Where NENDO ='" & gNENDO & "'"
                q取得状況 = q取得状況 & "   And TCD =" & rs.Item("TCD")
                q取得状況 = q取得状況 & "   And HCD =" & rs.Item("HCD")
                q取得状況 = q取得状況 & "   And DIV ='J'"
                q取得状況 = q取得状況 & ";"

                rt = db.ExecuteSql2(q取得状況, -1)

                ' Only the first 状況F row with DIV 'J' is read. An insurer without one is left
                ' alone and gets no new row.
                If rt.Read Then

                    qCountS = qCountS + 1
                    ' ValidateCheckState runs for every matched row, even when ﾁｪｯｸF is not 1, and
                    ' it writes a log line each time it finds no 実績有無表 row.
                    Dim f県状況OK As Boolean = ValidateCheckState(gNENDO, gTCD, gHCD)

                    q更新 = ""
                    q更新 = q更新 & " Update 状況F"
                    ' 前処理F and 画面F are always set to 1. 更新F keeps 1 if it is already 1, otherwise
                    ' it takes gFLG. ﾁｪｯｸF keeps 1 only when it is already 1 and
                    ' ValidateCheckState agrees.
                    q更新 = q更新 & " Set 前処理F  = 1"
                    q更新 = q更新 & "    ,画面F    = 1"
                    q更新 = q更新 & "    ,更新F    = "
                    ' With gFLG = 0, 更新F = 1 stays 1 and 更新F = 0 becomes 0. gFLG goes into the SQL
                    ' as a bare number.
                    If rt.Item("更新F") = 1 Then
                        q更新 = q更新 & "1"
                    Else
                        q更新 = q更新 & gFLG
                    End If
                    q更新 = q更新 & "    ,ﾁｪｯｸF    = "
                    ' With gFLG = 0 and ﾁｪｯｸF = 1, the flag stays 1 only if 実績有無表 has FLG38 = 1;
                    ' otherwise it becomes 0.
                    If rt.Item("ﾁｪｯｸF") = 1 And f県状況OK Then
                        q更新 = q更新 & "1"
                    Else
                        q更新 = q更新 & gFLG
                    End If

                    ' Every later-stage flag and all check, print and report dates and times are
                    ' cleared, so the insurer has to pass those stages again.
                    q更新 = q更新 & "    ,ﾁｪｯｸ未F  = 0"
                    q更新 = q更新 & "    ,印刷F    = 0"
                    q更新 = q更新 & "    ,集計F    = 0"
                    q更新 = q更新 & "    ,ﾌﾛｯﾋﾟｨF  = 0"
                    q更新 = q更新 & "    ,完了F    = 0"
                    q更新 = q更新 & "    ,ﾁｪｯｸ日付 = Null"
                    q更新 = q更新 & "    ,ﾁｪｯｸ時間 = Null"
                    q更新 = q更新 & "    ,印刷日付 = Null"
                    q更新 = q更新 & "    ,印刷時間 = Null"
                    q更新 = q更新 & "    ,報告日付 = Null"
                    q更新 = q更新 & "    ,報告時間 = Null"
                    ' The key values come from the 状況F row just read, including its DIV, so
                    ' exactly that row is targeted.
                    q更新 = q更新 & " Where NENDO = '" & rt.Item("NENDO") & "'"
                    q更新 = q更新 & "   And TCD   = " & rt.Item("TCD")
                    q更新 = q更新 & "   And HCD   = " & rt.Item("HCD")
                    q更新 = q更新 & "   And DIV   = '" & rt.Item("DIV") & "'"
                    q更新 = q更新 & ";"

                    'log削除
                    q更新 = q更新 & "Delete From log情報" _
                                  & " Where NENDO ='" & gNENDO & "'" _
                                  & " And 業務 = '実績報告'" _
                                  & " And 動作内容 = '県への報告（成功）';"

                    ' The UPDATE and the log DELETE go as one batch separated by semicolons.
                    db.ExecuteSql(q更新, -1)

                End If
                ' rt is disposed on each pass before the next query; the Finally block disposes
                ' whichever reader is still referenced.
                rt.Dispose()

            Loop

            rs.Dispose()

            ' log is never filled in here, so the function returns True whenever no exception
            ' occurs.
            If String.IsNullOrEmpty(log) = True Then

                RtnVal = True

            Else

                cm.LogWrite(String.Format("{0} {1}", ProcName, log))

            End If

            Return RtnVal

        Catch ex As Exception

            ' The exception is logged with ProcName, then rethrown with the name prefixed and the
            ' original kept as the inner exception.
            cm.LogWrite(String.Format("{0}  {1} ({2})", ProcName, "例外が発生しました", ex.Message))
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)

        Finally

            If rt IsNot Nothing Then rt.Dispose()
            If rs IsNot Nothing Then rs.Dispose()

        End Try

    End Function


    Private Function JSKCL(gTCD As Integer _
                      , gNENDO As Date _
                     ) As Boolean

        Dim query As String = ""
        Dim rs As OdbcDataReader = Nothing
        ' This local cm hides the class field inside JSKCL.
        Dim cm As New ClsCommon
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        '----------------------------------------------------------------------------------------------------------------
        '●開始処理 
        Try
            '県指定のケース
            'FROM 県の保険者マスタに存在するかを確認
            '県の保険者マスタに存在する場合は
            '県の状況F 
            query = ""
            query = query & " SELECT * FROM 保険者マスタ"
            ' HCD = 0 is the row this code treats as the prefecture itself. If it is missing,
            ' nothing changes and True is still returned.
            query = query & "  WHERE TCD=" & gTCD & " AND HCD=0"

            '対象保険者を取得()
            rs = db.ExecuteSql2(query, -1)

            ' Each HCD = 0 row found has its prefecture status reset, even when there is more than
            ' one.
            If rs.HasRows = True Then
                Do Until rs.Read = False

                    '県の指定があり、県の保険者マスタに存在する場合は
                    '    県の状況F=県のデータがある場合
                    'log情報、状況F 更新する
                    'log情報、状況F なし新規登録する
                    query = ""
                    ' Only the year's 状況県F rows with DIV 'J' are reset. 保険者F and every later flag
                    ' go to 0, and the check and print dates and times are cleared.
                    query = query & "UPDATE 状況県F"
                    query = query & "   SET 保険者F = 0"
                    query = query & "      ,ﾁｪｯｸF   = 0"
                    query = query & "      ,ﾁｪｯｸ未F = 0"
                    query = query & "      ,集計F   = 0"
                    query = query & "      ,印刷F   = 0"
                    query = query & "      ,ﾌﾛｯﾋﾟｨF = 0"
                    query = query & "      ,完了F   = 0"
                    query = query & "      ,ﾁｪｯｸ日付 = Null"
                    query = query & "      ,ﾁｪｯｸ時間 = Null"
                    query = query & "      ,印刷日付 = Null"
                    query = query & "      ,印刷時間 = Null"
                    query = query & " WHERE NENDO = '" & gNENDO & "'"
                    query = query & "   AND TCD  = " & rs.Item("TCD")
                    query = query & "   AND HCD  = " & rs.Item("HCD")
                    query = query & "   AND DIV  = 'J'"

                    ' An update that touches no row is followed by an insert of a fresh row with
                    ' every flag 0 and TUKI Null, so each prefecture row ends up reset either way.
                    If db.ExecuteSql5(query, -1) = 0 Then

                        query = ""
                        query = query & "INSERT INTO 状況県F" '県の状況F
                        query = query & "  ("
                        query = query & "   NENDO"
                        query = query & "  ,TUKI"
                        query = query & "  ,TCD"
                        query = query & "  ,HCD"
                        query = query & "  ,DIV"
                        query = query & "  ,保険者F"
                        query = query & "  ,ﾁｪｯｸF"
                        query = query & "  ,ﾁｪｯｸ未F"
                        query = query & "  ,集計F"
                        query = query & "  ,印刷F"
                        query = query & "  ,ﾌﾛｯﾋﾟｨF"
                        query = query & "  ,完了F"
                        query = query & "  ,ﾁｪｯｸ日付"
                        query = query & "  ,ﾁｪｯｸ時間"
                        query = query & "  ,印刷日付"
                        query = query & "  ,印刷時間"
                        query = query & ") Values  ("
                        ' NENDO is written as the Date's default text, the same form the UPDATE
                        ' above matches on, so the next call's UPDATE finds this row.
                        query = query & "'" & gNENDO & "'"            'NENDO
                        query = query & ",Null"                       'TUKI
                        query = query & "," & rs.Item("TCD")        'TCD
                        query = query & "," & rs.Item("HCD")        'HCD
                        query = query & ",'J'"                        'DIV
                        query = query & ",0"                          '保険者F
                        query = query & ",0"                          'ﾁｪｯｸF
                        query = query & ",0"                          'ﾁｪｯｸ未F
                        query = query & ",0"                          '集計F
                        query = query & ",0"                          '印刷F
                        query = query & ",0"                          'ﾌﾛｯﾋﾟｨF
                        query = query & ",0"                          '完了F
                        query = query & ",Null"                       'ﾁｪｯｸ日付
                        query = query & ",Null"                       'ﾁｪｯｸ時間
                        query = query & ",Null"                       '印刷日付
                        query = query & ",Null"                       '印刷時間
                        query = query & ")"
                        db.ExecuteSql5(query, -1)
                    End If

                Loop
            End If
            rs.Dispose()

            Return True

        Catch ex As Exception
            cm.LogWrite(String.Format("{0}  {1} ({2})", ProcName, "例外が発生しました", ex.Message))
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)
        Finally

        End Try
    End Function

    Private Function ValidateCheckState(ByVal gNENDO As Date,
                                        ByVal gTCD As Integer,
                                        ByVal gHCD As Integer) As Boolean
        Dim strSQL As String = String.Empty                         'SQL文格納域
        Dim OdbcDR As OdbcDataReader = Nothing                      'ODBCレコードセット
        Dim strFuncName As String = System.Reflection.MethodInfo.GetCurrentMethod.Name()
        Dim strMSG As String = String.Empty
        Dim intRecordCount As Integer = 0
        ' The return variable starts as False, so every path that finds no FLG38 = 1 returns
        ' False.
        ValidateCheckState = False

        Try
            ' The date is written into the SQL with String.Format, so its text follows the current
            ' culture.
            strSQL = String.Format("SELECT * FROM 実績有無表 WHERE NENDO='{0}' AND TCD='{1}' AND HCD='{2}';",
                                   gNENDO, gTCD, gHCD)
            OdbcDR = db.ExecuteSql2(strSQL, -1)
            If OdbcDR.HasRows() Then
                ' Rows are scanned until one has FLG38 = 1; one such row among several is enough
                ' for True. A row with any other FLG38 is counted and passed over.
                While OdbcDR.Read()
                    intRecordCount += 1

                    'FLG38=1が過年度レセ・点検からの登録インフォメーションをしている
                    If OdbcDR("FLG38") = 1 Then
                        ValidateCheckState = True
                        Exit While
                    End If
                End While
            End If
        Catch ex As Exception
            'エラーが発生した時の処理
            cm.LogWrite(String.Format("{0}  {1} ({2})", strFuncName, "例外が発生しました", ex.Message))
            ' The error is logged before rethrowing, and the new message is prefixed with the
            ' function name.
            Throw New Exception(String.Format("{0} {1}", strFuncName, ex.Message), ex)
        Finally
            If OdbcDR IsNot Nothing Then OdbcDR.Dispose()
        End Try

        ' No matching row is not an error: it is logged and False is returned.
        If intRecordCount = 0 Then
            ' Only the year part of gNENDO goes into the message.
            strMSG = String.Format("実績有無表テーブルに該当レコードがありませんでした。 (年度:{0} " +
                                   "都道府県コード:{1} 保険者コード:{2})",
                                   gNENDO.ToString("yyyy"), gTCD, gHCD)
            cm.LogWrite(String.Format("{0} {1}", strFuncName, strMSG))
            ValidateCheckState = False
            Exit Function
        End If

        Return ValidateCheckState
    End Function
End Class
