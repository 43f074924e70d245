Partial Public Class FPDCLASSck

    '**********************************************************************************
    '関数名 : Public Function 基FD023F1続入１() As Boolean
    '引数 　: gINDX, gNO1, gNO2
    '戻り値 : TRUE～FALSE
    '処理概要 : 編集を元データーベースに反映する  様式２－３Ｆ１３　介護療養型医療施設の状況
    '**********************************************************************************
    Public Function 基FD023F1続入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer) As Boolean

        ' Returns False only when 入力WK is Nothing. Otherwise it either processes every row and
        ' returns True, or throws. Each qualifying row is written with its own UPDATE statements,
        ' and no rollback is issued here, so rows handled before a failing row keep their changes.
        Const cFNC As String = "基FD023F1続入1"

        Dim wSQL As String      'SQL文編集領域
        ' Separator placed before each SET assignment. It is empty for the first column and a
        ' comma after that, so the SET list never starts with a comma. It is reset before each
        ' statement is built.
        Dim w_konma As String = ""         'SQL文 項目間のコンマ

        Dim hnen As String

        Dim i As Integer

        基FD023F1続入1 = False

        Try

            ' With no input work array the function leaves before the True assignment at its end,
            ' so the caller gets False.
            If 入力WK Is Nothing Then
                Exit Function
            End If
            wSQL = ""

            ' Rows are the second dimension of 入力WK and fields are the first. Field 21 holds the
            ' year key, and fields 22 and 23 supply 都道府県番号 and 保険者番号. Rows after the first blank
            ' row are never processed.
            For i = 0 To 入力WK.GetLength(1) - 1
                'データ無し行は抜ける
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then Exit For

                hnen = 入力WK(21, i)
                ' Converts an eight-character yyyyMMdd key into slash form, e.g. "20150401"
                ' becomes "2015/04/01". This runs before the filter below, so every non-blank row
                ' needs a valid field 21. A shorter key or Nothing throws, and the Catch rewraps
                ' it.
                Dim DATE_NENDO As String = hnen.Substring(0, 4) & "/" & hnen.Substring(4, 2) & "/" & hnen.Substring(6, 2)

                '更新SQL生成
                If 入力WK(25, i) = "3F5" _
                    And (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2) _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    ' Reached only when field 25 is "3F5", field 24 equals gNO1 or gNO2, and
                    ' ワーク参照2 returns 1 for the row's year, TCD and HCD. The condition uses And
                    ' rather than AndAlso, so ワーク参照2 is called for every non-blank row even when
                    ' the earlier tests fail.
                    w_konma = ""

                    w_konma = ""
                    wSQL = ""
                    ' Columns are named by a fixed prefix plus gINDX formatted to at least two
                    ' digits. For example, gINDX 3 gives H01003, H01103 and so on up to H02203,
                    ' and gINDX 12 gives H01012. The prefixes run from H010 to H020, then skip to
                    ' H022.
                    wSQL = wSQL & "UPDATE 様式23HF01N"
                    wSQL = wSQL & "   SET "

                    '※号の切替え 
                    If 入力WK(24, i) = gNO1 Then
                        ' For a gNO1 row, field 1 is written as quoted text with its quotes
                        ' doubled. Fields 2 to 11 go unquoted to H011 to H020, and field 12 goes
                        ' to H022.
                        wSQL = wSQL & w_konma & "H010" & Val(gINDX).ToString("00") & " = '" & ToSqlText(入力WK(1, i)) & "'"
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        ' ToSqlNumber_146 throws for Nothing, empty or non-numeric text, so one
                        ' blank numeric cell aborts the whole call.
                        wSQL = wSQL & w_konma & "H011" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(2, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H012" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(3, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H013" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(4, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H014" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(5, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H015" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(6, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H016" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(7, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H017" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(8, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H018" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(9, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H019" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(10, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H020" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(11, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        wSQL = wSQL & w_konma & "H022" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(12, i))
                        w_konma = ","
                    End If

                    '31.0B 次期改正H27.4対応② No.208  前半 2016/06/02
                    If 入力WK(24, i) = gNO2 Then
                        ' A gNO2 row sets only H041xx in this table. The value comes from field
                        ' 12, the same field a gNO1 row writes to H022xx.
                        wSQL = wSQL & w_konma & "H041" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(12, i))
                        w_konma = ","
                    End If
                    '以上、31.0B (31.0A No.3992 のバグ修正最終版に付きバグ番号なし)

                    wSQL = wSQL & " WHERE "
                    ' The three conditions pick one year/prefecture/insurer record. The year is
                    ' matched as the slash-formatted text held in DATE_NENDO.
                    wSQL = wSQL & "年度 = '" & ToSqlText(DATE_NENDO) & "'"
                    wSQL = wSQL & " AND 都道府県番号 = " & ToSqlNumber_146(入力WK(22, i))
                    wSQL = wSQL & " AND 保険者番号 = " & ToSqlNumber_146(入力WK(23, i))

                    ' Execution needs the row to match one of the two numbers, so the SET list
                    ' built above always has at least one assignment. The return value of
                    ' ExecuteSql5 is not checked here.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Then
                        DBC.ExecuteSql5(wSQL)
                    End If

                    ' The second statement targets 様式23HF012N and is filled only for gNO2 rows.
                    ' Fields 4 to 11 go to H053 to H060 with the same gINDX suffix. For a gNO1 row
                    ' the SET list stays empty, and the check before execution keeps that text
                    ' from being run.
                    w_konma = ""
                    wSQL = ""
                    wSQL = wSQL & "UPDATE 様式23HF012N"
                    wSQL = wSQL & "   SET "

                    '31.0B 次期改正H27.4対応② No.208  後半 2016/06/02
                    '※号の切替え
                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H053" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(4, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H054" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(5, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H055" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(6, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H056" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(7, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H057" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(8, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H058" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(9, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H059" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(10, i))
                        w_konma = ","
                    End If

                    If 入力WK(24, i) = gNO2 Then
                        wSQL = wSQL & w_konma & "H060" & Val(gINDX).ToString("00") & " = " & ToSqlNumber_146(入力WK(11, i))
                        w_konma = ","
                    End If
                    '以上、31.0B (31.0A No.3992 のバグ修正最終版に付きバグ番号なし)

                    wSQL = wSQL & " WHERE "
                    wSQL = wSQL & "年度 = '" & ToSqlText(DATE_NENDO) & "'"
                    wSQL = wSQL & " AND 都道府県番号 = " & ToSqlNumber_146(入力WK(22, i))
                    wSQL = wSQL & " AND 保険者番号 = " & ToSqlNumber_146(入力WK(23, i))

                    '31.0B 次期改正H27.4対応② No.208  後半 2016/06/02
                    If 入力WK(24, i) = gNO2 Then
                        DBC.ExecuteSql5(wSQL)
                    End If
                    '以上、31.0B (31.0A No.3992 のバグ修正最終版に付きバグ番号なし)
                End If

            Next
        Catch ex As Exception
            ' Prefixes the function name to the message and keeps the original exception as
            ' InnerException, so callers can see which of these routines failed.
            Throw New Exception(cFNC & " " & ex.Message, ex)
        End Try
        基FD023F1続入1 = True
    End Function

    '**********************************************************************************
    '関数名 : Public Function 基FD023F1続入２() As Boolean
    '引数 　: NON
    '戻り値 : TRUE～FALSE
    '処理概要 : 編集を元データーベースに反映する  様式２－３Ｆ１３　介護療養型医療施設の状況
    '**********************************************************************************
    Public Function 基FD023F1続入2() As Boolean

        Const cFNC As String = "基FD023F1続入2"

        Dim wSQL As String      'SQL文編集領域
        Dim w_konma As String = ""         'SQL文 項目間のコンマ

        '変更履歴テーブル用
        Dim hnen As String
        Dim TBL_TCD As String
        Dim TBL_HCD As String
        Dim DATE_NENDO As String
        Dim i As Integer

        基FD023F1続入2 = False

        Try

            If 入力WK Is Nothing Then
                Exit Function
            End If
            wSQL = ""

            For i = 0 To 入力WK.GetLength(1) - 1
                'データ無し行は抜ける
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then Exit For

                '更新SQL生成
                hnen = 入力WK(21, i)
                ' This conversion also runs before the filter, so every non-blank row needs a
                ' valid eight-character field 21 even if that row is never updated.
                DATE_NENDO = hnen.Substring(0, 4) & "/" & hnen.Substring(4, 2) & "/" & hnen.Substring(6, 2)
                ' These copies feed the 省令8条 lookup below. The WHERE clause reads the same fields
                ' directly from 入力WK.
                TBL_TCD = 入力WK(22, i)
                TBL_HCD = 入力WK(23, i)
                If 入力WK(25, i) = "3F5" _
                    And (入力WK(24, i) = 9 Or 入力WK(24, i) = 10) _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then

                    ' Both the And-based condition and the ワーク参照2 call are evaluated for every
                    ' non-blank row, as in 基FD023F1続入1.
                    w_konma = ""
                    w_konma = ""
                    wSQL = ""
                    wSQL = wSQL & "UPDATE 様式23HF01N"
                    wSQL = wSQL & "   SET "

                    ' A row numbered 9 writes fields 2 to 11 to H011I to H020I and field 12 to
                    ' H022I. Unlike 基FD023F1続入1, no text column is written from field 1.
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H011I = " & ToSqlNumber_146(入力WK(2, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H012I = " & ToSqlNumber_146(入力WK(3, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H013I = " & ToSqlNumber_146(入力WK(4, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H014I = " & ToSqlNumber_146(入力WK(5, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H015I = " & ToSqlNumber_146(入力WK(6, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H016I = " & ToSqlNumber_146(入力WK(7, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H017I = " & ToSqlNumber_146(入力WK(8, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H018I = " & ToSqlNumber_146(入力WK(9, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H019I = " & ToSqlNumber_146(入力WK(10, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H020I = " & ToSqlNumber_146(入力WK(11, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 9 Then
                        wSQL = wSQL & w_konma & "H022I = " & ToSqlNumber_146(入力WK(12, i))
                        w_konma = ","
                    End If

                    ' 省令8条 is appended whatever the row number, so for a row numbered 10 this
                    ' statement holds only that assignment and is not executed. The value is the
                    ' ワーク参照2 result for 算定省令, converted with CStr and quote-escaped. The lookup
                    ' filter uses the raw eight-character year key, not DATE_NENDO.
                    wSQL = wSQL & w_konma & "省令8条 = " & "'" & ToSqlText(CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & hnen & " AND TCD=" & TBL_TCD & " AND HCD=" & TBL_HCD, 0))) & "'"
                    w_konma = ","

                    wSQL = wSQL & " WHERE "
                    wSQL = wSQL & "年度 = '" & ToSqlText(DATE_NENDO) & "'"
                    wSQL = wSQL & " AND 都道府県番号 = " & ToSqlNumber_146(入力WK(22, i))
                    wSQL = wSQL & " AND 保険者番号 = " & ToSqlNumber_146(入力WK(23, i))

                    ' Only rows numbered 9 update 様式23HF01N.
                    If 入力WK(24, i) = 9 Then
                        DBC.ExecuteSql5(wSQL)
                    End If

                    w_konma = ""
                    wSQL = ""
                    ' Rows numbered 10 write fields 4 to 11 to H053I to H060I of 様式23HF012N. For
                    ' rows numbered 9 the SET list stays empty, and the check before execution
                    ' skips the statement.
                    wSQL = wSQL & "UPDATE 様式23HF012N"
                    wSQL = wSQL & "   SET "

                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H053I = " & ToSqlNumber_146(入力WK(4, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H054I = " & ToSqlNumber_146(入力WK(5, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H055I = " & ToSqlNumber_146(入力WK(6, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H056I = " & ToSqlNumber_146(入力WK(7, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H057I = " & ToSqlNumber_146(入力WK(8, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H058I = " & ToSqlNumber_146(入力WK(9, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H059I = " & ToSqlNumber_146(入力WK(10, i))
                        w_konma = ","
                    End If
                    If 入力WK(24, i) = 10 Then
                        wSQL = wSQL & w_konma & "H060I = " & ToSqlNumber_146(入力WK(11, i))
                        w_konma = ","
                    End If

                    wSQL = wSQL & " WHERE "
                    wSQL = wSQL & "年度 = '" & ToSqlText(DATE_NENDO) & "'"
                    wSQL = wSQL & " AND 都道府県番号 = " & ToSqlNumber_146(入力WK(22, i))
                    wSQL = wSQL & " AND 保険者番号 = " & ToSqlNumber_146(入力WK(23, i))

                    If 入力WK(24, i) = 10 Then
                        DBC.ExecuteSql5(wSQL)
                    End If

                End If
            Next
        Catch ex As Exception
            ' Same wrapping as in 基FD023F1続入1: the function name is prefixed and the cause is kept
            ' as InnerException.
            Throw New Exception(cFNC & " " & ex.Message, ex)
        End Try
        基FD023F1続入2 = True
    End Function

    '**********************************************************************************
    '関数名 : Public Function 基FD023F1続削() As Boolean
    '引数 　: NON
    '戻り値 : TRUE～FALSE
    '処理概要 : 編集を元データーベースに反映する  様式２－３Ｆ１３　介護療養型医療施設の状況
    '**********************************************************************************
    Public Function 基FD023F1続削() As Boolean

        ' Deletes the 様式23HF01N record for each CONTL row whose field 106 is 1 and field 32 is 0.
        ' It returns True after the scan or throws; it never returns False. It does not test CONTL
        ' for Nothing, so a missing array surfaces as a wrapped NullReferenceException.
        Const cFNC As String = "基FD023F1続削"
        Dim wSQL As String      'SQL文編集領域
        Dim w_konma As String = ""         'SQL文 項目間のコンマ

        '変更履歴テーブル用
        Dim hnen As String
        Dim TBL_TCD As String
        Dim TBL_HCD As String
        Dim DATE_NENDO As String
        Dim i As Integer

        Try
            wSQL = ""

            ' In VB string comparison Nothing equals "", so a Nothing in field 0 also ends the
            ' scan.
            For i = 0 To CONTL.GetLength(1) - 1
                'データ無し行は抜ける
                If CONTL(0, i) = "" Then Exit For

                '削除SQL生成
                If CONTL(106, i) = 1 And CONTL(32, i) = 0 Then

                    hnen = CONTL(1, i)
                    ' Date.Parse throws if the eight digits do not form a valid date. Assigning
                    ' the resulting Date to a String converts it with the current culture's date
                    ' format. As a result, the year text in this WHERE clause follows that format
                    ' rather than the slash text built by the update routines.
                    DATE_NENDO = Date.Parse(hnen.Substring(0, 4) & "/" & hnen.Substring(4, 2) & "/" & hnen.Substring(6, 2))
                    TBL_TCD = CONTL(2, i)
                    TBL_HCD = CONTL(3, i)

                    wSQL = ""
                    wSQL = wSQL & "DELETE FROM 様式23HF01N"
                    wSQL = wSQL & " WHERE "
                    wSQL = wSQL & "年度 = '" & DATE_NENDO & "'"
                    ' 都道府県番号 and 保険者番号 are written as raw CONTL text, with no numeric check.
                    wSQL = wSQL & " AND 都道府県番号 = " & CONTL(2, i)
                    wSQL = wSQL & " AND 保険者番号 = " & CONTL(3, i)

                    ' Each matching row is deleted by its own statement, and no rollback is issued
                    ' here.
                    DBC.ExecuteSql5(wSQL)
                End If

            Next
            Return True
        Catch ex As Exception
            Throw New Exception(cFNC & " " & ex.Message, ex)
        End Try
    End Function

    '**********************************************************************************
    '関数名 : Public Function 基FD023F1続前(gﾈﾝﾄﾞ as String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ as String) As Boolean
    '引数 　: gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
    '戻り値 : TRUE～FALSE
    '処理概要 : 画面編集領域にデータを展開する  様式23F12　機能強化型訪問看護ステーション継続の状況
    '**********************************************************************************
    Public Function 基FD023F1続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Inserts an empty 様式23HF01N record for each CONTL row that meets all of these conditions:
        ' it belongs to the given prefecture, fields 106 and 32 are both 1, and Exist returns
        ' true. The prefecture argument is padded to two digits before comparing with field 2,
        ' e.g. "7" gives "07" and a blank gives "00". Returns True after the scan or throws.
        Const cFNC As String = "基FD023F1続前"
        Dim wSQL As String      'SQL文編集領域
        Dim w_konma As String = ""         'SQL文 項目間のコンマ
        '変更履歴テーブル用
        Dim DATE_NENDO As String
        Dim i As Integer

        Try
            wSQL = ""
            ' Scans CONTL rather than 入力WK and stops at the first row whose field 0 is empty or
            ' Nothing.
            For i = 0 To CONTL.GetLength(1) - 1
                'データ無し行は抜ける
                If CONTL(0, i) = "" Then Exit For

                '追加SQL生成
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    And Exist(2, Decimal.Parse(CONTL(3, i)), "様式23HF01N", "保険者番号",
                                          "年度 = '" & gﾈﾝﾄﾞ & "'" _
                                          & " AND 都道府県番号 = " & CONTL(2, i)) _
                    And CONTL(106, i) = 1 And CONTL(32, i) = 1 Then

                    ' The condition uses And, so Decimal.Parse on field 3 and the Exist call run
                    ' for every non-blank row, including rows of other prefectures. A non-numeric
                    ' value in field 3 of any such row throws and aborts the whole scan.
                    wSQL = ""
                    ' The column list names 13 columns: the three key columns, H01001 to H01009,
                    ' and 省令8条. The values supply the year, the two CONTL numbers and ten empty
                    ' strings, so the counts match. Adding a column needs a matching value.
                    wSQL = wSQL & "Insert Into 様式23HF01N"
                    wSQL = wSQL & "  ("
                    wSQL = wSQL & "年度"
                    wSQL = wSQL & ",都道府県番号"
                    wSQL = wSQL & ",保険者番号"
                    wSQL = wSQL & ",H01001"
                    wSQL = wSQL & ",H01002"
                    wSQL = wSQL & ",H01003"
                    wSQL = wSQL & ",H01004"
                    wSQL = wSQL & ",H01005"
                    wSQL = wSQL & ",H01006"
                    wSQL = wSQL & ",H01007"
                    wSQL = wSQL & ",H01008"
                    wSQL = wSQL & ",H01009"
                    wSQL = wSQL & ",省令8条"
                    wSQL = wSQL & ") Values  ("
                    ' A blank year is written as SQL null. Otherwise gﾈﾝﾄﾞ is quoted exactly as
                    ' given, with no quote doubling or date conversion, so its format is whatever
                    ' the caller passes.
                    wSQL = wSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    wSQL = wSQL & "," & CONTL(2, i)
                    wSQL = wSQL & "," & CONTL(3, i)
                    '31.0B 次期改正H27.4対応② No.208  H24.4対比適用対応 2016/02/02
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    wSQL = wSQL & ",''"
                    '以上、31.0B (31.0A No.3992 のバグ修正最終版に付きバグ番号なし)
                    wSQL = wSQL & ")"

                    DBC.ExecuteSql5(wSQL)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception(cFNC & " " & ex.Message, ex)
        End Try
    End Function

    Private Shared Function ToSqlNumber_146(ByVal v As String) As String
        ' Serves only as a check. Decimal.Parse throws for Nothing, empty or non-numeric text, and
        ' the parsed value is discarded. With Float style and the invariant culture it accepts
        ' surrounding spaces, a leading sign, a period as decimal point and an exponent, but not
        ' thousands separators. So "1,000" throws while "1.5E3" passes.
        Decimal.Parse(v, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
        ' The original text is returned unchanged, so " 12 " or "1.5E3" reaches the SQL exactly as
        ' written.
        Return v
    End Function

    Private Shared Function ToSqlText(ByVal v As String) As String
        ' Nothing passes through unchanged. When concatenated with &, it becomes an empty string,
        ' so the caller's surrounding quotes produce ''.
        If v Is Nothing Then Return v
        ' Doubles each single quote so the text can sit inside a quoted SQL literal, e.g. a'b
        ' becomes a''b.
        Return v.Replace("'", "''")
    End Function

End Class
