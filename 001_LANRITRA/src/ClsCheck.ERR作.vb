' Builds per-insurer check results and writes them into the CHERR table through the ODBC helper
' dbj. 基01CHK runs one check against 様式1H and appends one column per result row to the shared
' two-dimensional array CHERRW, counting columns in OUTCNT. ERR作 then walks every column of
' CHERRW, joins each error code to the error master cached in errmast, and inserts one CHERR row
' per non-empty code. SELSET sets the SEL flag in 保険者マスタ that 基01CHK reads when g選択 is 1, so it
' must run before such a call. WORK_SET records the column layout of CHERRW and 保険者マスタ in FDWFLD,
' and that layout matches the slot numbers the other methods use.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class ClsCheck
    ''' <summary>
    ''' ERR作
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ERR作(ByVal ERMST As DataTable) As Boolean
        ' The reader is declared outside Try so that Finally can dispose it if the master load
        ' fails partway.
        Dim READ_DR As OdbcDataReader = Nothing
        Dim C_SQL As String = ""
        ERR作 = False

        Try
            ' errmast and INIT_FLG are shared with the other ERR作 overload, so whichever overload
            ' runs first loads the master once. Later calls reuse the cached rows even if gﾈﾝﾄﾞ
            ' has changed since.
            If INIT_FLG = False Then
                INIT_FLG = True

                ' Columns are added only on this first pass, because adding a column with an
                ' existing name to a DataTable throws.
                errmast.Columns.Add("年度", GetType(System.DateTime))
                errmast.Columns.Add("errcd", GetType(String))
                errmast.Columns.Add("level", GetType(Integer))
                errmast.Columns.Add("対象項目", GetType(String))
                errmast.Columns.Add("ﾁｪｯｸ内容", GetType(String))

                '  READ実行 (一枚のみ)
                C_SQL = ""
                C_SQL = C_SQL & "SELECT * FROM ERRMAST"
                ' The year is sent as a yyyy/MM/dd text literal, so gﾈﾝﾄﾞ must be a Date here.
                C_SQL = C_SQL & " WHERE 年度 = '" & gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") & "'"
                READ_DR = dbj.ExecuteSql2(C_SQL)

                If READ_DR.HasRows Then
                    Do Until Not READ_DR.Read

                        Dim Reccc As DataRow = errmast.NewRow()
                        ' Each master row is copied field by field into the typed columns, so
                        ' level is held as Integer and 年度 as DateTime.
                        Reccc("年度") = READ_DR("年度")
                        Reccc("errcd") = READ_DR("errcd")
                        Reccc("level") = READ_DR("level")
                        Reccc("対象項目") = READ_DR("対象項目")
                        Reccc("ﾁｪｯｸ内容") = READ_DR("ﾁｪｯｸ内容")
                        errmast.Rows.Add(Reccc)

                    Loop
                End If
                ' AcceptChanges marks the loaded rows unchanged; after this, errmast is only
                ' queried with Select.
                errmast.AcceptChanges()

                ' Clearing the variable after disposing lets the Finally block see Nothing and
                ' skip a second Dispose.
                READ_DR.Dispose()
                READ_DR = Nothing

            End If

            ' With no collected results, or when column 0 holds no year, the method returns False
            ' without inserting anything.
            If CHERRW Is Nothing Then
                ERR作 = False
                Exit Function
            End If
            If CHERRW(dc.年度, 0) Is Nothing Then
                ERR作 = False
                Exit Function
            End If
            ' r walks every column of the second dimension, including column 0, and i picks one of
            ' 80 check positions. Slots come in blocks of 84: the code for position i sits at 4+i,
            ' its left-hand value at 88+i, its right-hand value at 172+i and its result at 256+i.
            ' For i=1 these are 5, 89, 173 and 257, the slots 基01CHK fills. Positions 81 to 84,
            ' which WORK_SET also names, are not read.
            For r As Integer = 0 To CHERRW.GetLength(1) - 1
                For i As Integer = 1 To 80
                    ' A slot is skipped when it is Nothing and also when it holds "", so only real
                    ' codes produce rows.
                    If Not CHERRW(4 + i, r) Is Nothing Then
                        If CHERRW(4 + i, r) <> "" Then

                            ' Single quotes in the code are doubled so the DataTable filter
                            ' expression stays a valid string literal.
                            Dim errrow() As DataRow = errmast.Select("errcd='" & Replace(CHERRW(4 + i, r), "'", "''") & "'")
                            Dim ymd As String = ""
                            Dim errcd As String = ""
                            Dim level As String = ""
                            Dim subject As String = ""
                            Dim naiyou As String = ""

                            ' Only the first matching master row is used. If none match, errcd,
                            ' subject and naiyou stay empty strings and are inserted that way.
                            If Not errrow Is Nothing Then
                                If errrow.Length > 0 Then
                                    ymd = errrow(0)("年度")
                                    errcd = errrow(0)("errcd")
                                    level = errrow(0)("level")
                                    subject = errrow(0)("対象項目")
                                    naiyou = errrow(0)("ﾁｪｯｸ内容")
                                End If
                            End If

                            '  INSERT
                            C_SQL = ""
                            ' ERRCD is taken from the master row, not from the CHERRW slot, so a
                            ' code missing from the master is written with empty text.
                            C_SQL = C_SQL & "INSERT INTO CHERR("
                            C_SQL = C_SQL & "NENDO"
                            C_SQL = C_SQL & ",TCD"
                            C_SQL = C_SQL & ",HCD"
                            C_SQL = C_SQL & ",KBN"
                            C_SQL = C_SQL & ",LEVEL"
                            C_SQL = C_SQL & ",様式"
                            C_SQL = C_SQL & ",ERRCD"
                            C_SQL = C_SQL & ",対象項目"
                            C_SQL = C_SQL & ",ﾁｪｯｸ内容"
                            C_SQL = C_SQL & ",左辺"
                            C_SQL = C_SQL & ",右辺"
                            C_SQL = C_SQL & ",正誤"
                            C_SQL = C_SQL & ") VALUES ("
                            ' NENDO is quoted, while TCD, HCD, KBN and LEVEL go in as bare values,
                            ' so those slots must hold numeric text.
                            C_SQL = C_SQL & "'" & CHERRW(dc.年度, r) & "'"      '//年度
                            C_SQL = C_SQL & "," & CHERRW(dc.都道府県番号, r)          '//都道府県
                            C_SQL = C_SQL & "," & CHERRW(dc.保険者番号, r)        '//保険者
                            C_SQL = C_SQL & "," & CHERRW(dc.ﾊﾟﾀｰﾝ番号, r)             '//単体
                            C_SQL = C_SQL & "," & level                   '//基礎or単体
                            ' Each text value has its single quotes doubled before it is wrapped
                            ' in quotes.
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(dc.様式名, r), "'", "''") & "'"              '//様式
                            C_SQL = C_SQL & ",'" & Replace(errcd, "'", "''") & "'"              '//様式
                            C_SQL = C_SQL & ",'" & Replace(subject, "'", "''") & "'"         '//項目名
                            C_SQL = C_SQL & ",'" & Replace(naiyou, "'", "''") & "'"        '//項目型
                            ' Example: for i=3 the three values come from slots 91, 175 and 259.
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(88 + i, r), "'", "''") & "'"               '//削除
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(172 + i, r), "'", "''") & "'"               '//削除
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(256 + i, r), "'", "''") & "'"               '//削除
                            C_SQL = C_SQL & ")"
                            ' Inserts are issued one at a time, ordered by column and then by
                            ' position.
                            dbj.ExecuteSql2(C_SQL)

                        End If
                    End If
                Next
            Next

            ' Reaching here means every column was processed; any failure leaves through the Catch
            ' instead.
            ERR作 = True
            Exit Function

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the method name.
            Throw New Exception("ERR作 " & ex.Message, ex)
        Finally

            ' This disposes the reader only when the master load threw before the reader was
            ' cleared.
            If Not READ_DR Is Nothing Then
                READ_DR.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' ERR作
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ERR作(ByVal 回数 As Integer) As Boolean
        ' Follows the same steps as the DataTable overload, sharing INIT_FLG, errmast, CHERRW and
        ' the slot layout with it.
        Dim READ_DR As OdbcDataReader = Nothing
        Dim C_SQL As String = ""
        ERR作 = False

        Try
            ' If the other overload already ran, errmast is filled and this block is skipped.
            If INIT_FLG = False Then
                INIT_FLG = True

                errmast.Columns.Add("年度", GetType(System.DateTime))
                errmast.Columns.Add("errcd", GetType(String))
                errmast.Columns.Add("level", GetType(Integer))
                errmast.Columns.Add("対象項目", GetType(String))
                errmast.Columns.Add("ﾁｪｯｸ内容", GetType(String))

                '  READ実行 (一枚のみ)
                C_SQL = ""
                C_SQL = C_SQL & "SELECT * FROM ERRMAST"
                C_SQL = C_SQL & " WHERE 年度 = '" & gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") & "'"
                READ_DR = dbj.ExecuteSql2(C_SQL)

                If READ_DR.HasRows Then
                    Do Until Not READ_DR.Read

                        Dim Reccc As DataRow = errmast.NewRow()
                        Reccc("年度") = READ_DR("年度")
                        Reccc("errcd") = READ_DR("errcd")
                        Reccc("level") = READ_DR("level")
                        Reccc("対象項目") = READ_DR("対象項目")
                        Reccc("ﾁｪｯｸ内容") = READ_DR("ﾁｪｯｸ内容")
                        errmast.Rows.Add(Reccc)

                    Loop
                End If
                errmast.AcceptChanges()

                READ_DR.Dispose()
                READ_DR = Nothing

            End If

            If CHERRW Is Nothing Then
                ERR作 = False
                Exit Function
            End If
            ' An empty column 0 ends the run with False before any insert.
            If CHERRW(dc.年度, 0) Is Nothing Then
                ERR作 = False
                Exit Function
            End If
            ' Same layout as above: for example, i=2 reads its code from slot 6 and its values
            ' from 90, 174 and 258.
            For r As Integer = 0 To CHERRW.GetLength(1) - 1
                For i As Integer = 1 To 80
                    If Not CHERRW(4 + i, r) Is Nothing Then
                        If CHERRW(4 + i, r) <> "" Then

                            Dim errrow() As DataRow = errmast.Select("errcd='" & Replace(CHERRW(4 + i, r), "'", "''") & "'")
                            Dim ymd As String = ""
                            Dim errcd As String = ""
                            Dim level As String = ""
                            Dim subject As String = ""
                            Dim naiyou As String = ""

                            ' An unmatched code leaves the five fields empty, and the row is still
                            ' inserted.
                            If Not errrow Is Nothing Then
                                If errrow.Length > 0 Then
                                    ymd = errrow(0)("年度")
                                    errcd = errrow(0)("errcd")
                                    level = errrow(0)("level")
                                    subject = errrow(0)("対象項目")
                                    naiyou = errrow(0)("ﾁｪｯｸ内容")
                                End If
                            End If

                            '  INSERT
                            C_SQL = ""
                            C_SQL = C_SQL & "INSERT INTO CHERR("
                            C_SQL = C_SQL & "NENDO"
                            C_SQL = C_SQL & ",TCD"
                            C_SQL = C_SQL & ",HCD"
                            C_SQL = C_SQL & ",KBN"
                            C_SQL = C_SQL & ",LEVEL"
                            C_SQL = C_SQL & ",様式"
                            C_SQL = C_SQL & ",ERRCD"
                            C_SQL = C_SQL & ",対象項目"
                            C_SQL = C_SQL & ",ﾁｪｯｸ内容"
                            C_SQL = C_SQL & ",左辺"
                            C_SQL = C_SQL & ",右辺"
                            C_SQL = C_SQL & ",正誤"
                            C_SQL = C_SQL & ") VALUES ("
                            ' Key values come from the same column r as the code being written.
                            C_SQL = C_SQL & "'" & CHERRW(dc.年度, r) & "'"      '//年度
                            C_SQL = C_SQL & "," & CHERRW(dc.都道府県番号, r)          '//都道府県
                            C_SQL = C_SQL & "," & CHERRW(dc.保険者番号, r)        '//保険者
                            C_SQL = C_SQL & "," & CHERRW(dc.ﾊﾟﾀｰﾝ番号, r)             '//単体
                            C_SQL = C_SQL & "," & level                   '//基礎or単体
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(dc.様式名, r), "'", "''") & "'"              '//様式
                            C_SQL = C_SQL & ",'" & Replace(errcd, "'", "''") & "'"              '//項目名
                            C_SQL = C_SQL & ",'" & Replace(subject, "'", "''") & "'"         '//項目型
                            C_SQL = C_SQL & ",'" & Replace(naiyou, "'", "''") & "'"        '//項目型
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(88 + i, r), "'", "''") & "'"               '//削除
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(172 + i, r), "'", "''") & "'"               '//削除
                            C_SQL = C_SQL & ",'" & Replace(CHERRW(256 + i, r), "'", "''") & "'"               '//削除
                            C_SQL = C_SQL & ")"
                            dbj.ExecuteSql2(C_SQL)

                        End If
                    End If
                Next
            Next

            ERR作 = True
            Exit Function

        Catch ex As Exception
            ' Wrapping keeps the inner exception and names this method in the message.
            Throw New Exception("ERR作 " & ex.Message, ex)
        Finally

            If Not READ_DR Is Nothing Then
                READ_DR.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' SELSET
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SELSET() As Boolean
        Dim READ_DR As OdbcDataReader = Nothing
        Dim C_SQL As String = ""
        Dim RtnCode As Boolean = False
        Try
            ' Every insurer is first reset to SEL=0, so after the loop only insurers picked for
            ' the current year and prefecture stay flagged.
            dbj.ExecuteSql("Update 保険者マスタ Set SEL=0;")

            '  READ実行 (一枚のみ)
            C_SQL = "Select"
            C_SQL = C_SQL & " TCD"
            C_SQL = C_SQL & ",HCD"
            C_SQL = C_SQL & " From 県集計保険者"
            ' gﾈﾝﾄﾞ is concatenated in its default string form here, unlike ERR作, which formats it
            ' explicitly.
            C_SQL = C_SQL & " Where NENDO = '" & gﾈﾝﾄﾞ & "'"
            C_SQL = C_SQL & "  And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Only rows with DIV 'K' and 集計SEL01 = 1 mark an insurer.
            C_SQL = C_SQL & "  And DIV = 'K'"
            C_SQL = C_SQL & "  And 集計SEL01 = 1"
            C_SQL = C_SQL & ";"

            READ_DR = dbj.ExecuteSql2(C_SQL)

            ' Each returned TCD/HCD pair sets SEL=1 on the matching 保険者マスタ row. When no rows are
            ' returned, every insurer stays at 0 and the method still returns True.
            Do Until Not READ_DR.Read
                C_SQL = "Update 保険者マスタ"
                C_SQL = C_SQL & " SET SEL = 1"
                C_SQL = C_SQL & " Where TCD = " & READ_DR("TCD")
                C_SQL = C_SQL & "   And HCD = " & READ_DR("HCD")
                C_SQL = C_SQL & ";"
                dbj.ExecuteSql(C_SQL)
            Loop

            ' A completed run returns True; failures are rethrown, never returned as False.
            RtnCode = True
            Return RtnCode

        Catch ex As Exception
            Throw New Exception("SELSET " & ex.Message, ex)
        Finally
            If Not READ_DR Is Nothing Then
                READ_DR.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' WORK_SET
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WORK_SET(Optional ByVal FLG As String = "0") As Boolean

        ' The result is set to True at the start and never changed, so the return value cannot
        ' signal a failure.
        WORK_SET = True

        ' Row 0 of FDWFLD describes CHERRW: index 0 holds the table name, index 1 the column list,
        ' and indexes 2 to 4 comma lists that follow the same column order.
        FDWFLD(0, 0) = "CHERRW"
        ' The list holds 5 key columns, then 84 each of ERRCD, 左辺, 右辺 and 正誤. Counting from zero,
        ' ERRCDnn is at 4+nn, 左辺nn at 88+nn, 右辺nn at 172+nn and 正誤nn at 256+nn, the slots ERR作 and
        ' 基01CHK use. For example, 正誤01 is at 5+84*3=257.
        FDWFLD(0, 1) = "NENDO,TCD,HCD,KBN,様式," _
        & "ERRCD01,ERRCD02,ERRCD03,ERRCD04,ERRCD05,ERRCD06,ERRCD07,ERRCD08,ERRCD09,ERRCD10," _
        & "ERRCD11,ERRCD12,ERRCD13,ERRCD14,ERRCD15,ERRCD16,ERRCD17,ERRCD18,ERRCD19,ERRCD20," _
        & "ERRCD21,ERRCD22,ERRCD23,ERRCD24,ERRCD25,ERRCD26,ERRCD27,ERRCD28,ERRCD29,ERRCD30," _
        & "ERRCD31,ERRCD32,ERRCD33,ERRCD34,ERRCD35,ERRCD36,ERRCD37,ERRCD38,ERRCD39,ERRCD40," _
        & "ERRCD41,ERRCD42,ERRCD43,ERRCD44,ERRCD45,ERRCD46,ERRCD47,ERRCD48,ERRCD49,ERRCD50," _
        & "ERRCD51,ERRCD52,ERRCD53,ERRCD54,ERRCD55,ERRCD56,ERRCD57,ERRCD58,ERRCD59,ERRCD60," _
        & "ERRCD61,ERRCD62,ERRCD63,ERRCD64,ERRCD65,ERRCD66,ERRCD67,ERRCD68,ERRCD69,ERRCD70," _
        & "ERRCD71,ERRCD72,ERRCD73,ERRCD74,ERRCD75,ERRCD76,ERRCD77,ERRCD78,ERRCD79,ERRCD80," _
        & "ERRCD81,ERRCD82,ERRCD83,ERRCD84," _
        & "左辺01,左辺02,左辺03,左辺04,左辺05,左辺06,左辺07,左辺08,左辺09,左辺10," _
        & "左辺11,左辺12,左辺13,左辺14,左辺15,左辺16,左辺17,左辺18,左辺19,左辺20," _
        & "左辺21,左辺22,左辺23,左辺24,左辺25,左辺26,左辺27,左辺28,左辺29,左辺30," _
        & "左辺31,左辺32,左辺33,左辺34,左辺35,左辺36,左辺37,左辺38,左辺39,左辺40," _
        & "左辺41,左辺42,左辺43,左辺44,左辺45,左辺46,左辺47,左辺48,左辺49,左辺50," _
        & "左辺51,左辺52,左辺53,左辺54,左辺55,左辺56,左辺57,左辺58,左辺59,左辺60," _
        & "左辺61,左辺62,左辺63,左辺64,左辺65,左辺66,左辺67,左辺68,左辺69,左辺70," _
        & "左辺71,左辺72,左辺73,左辺74,左辺75,左辺76,左辺77,左辺78,左辺79,左辺80," _
        & "左辺81,左辺82,左辺83,左辺84," _
        & "右辺01,右辺02,右辺03,右辺04,右辺05,右辺06,右辺07,右辺08,右辺09,右辺10," _
        & "右辺11,右辺12,右辺13,右辺14,右辺15,右辺16,右辺17,右辺18,右辺19,右辺20," _
        & "右辺21,右辺22,右辺23,右辺24,右辺25,右辺26,右辺27,右辺28,右辺29,右辺30," _
        & "右辺31,右辺32,右辺33,右辺34,右辺35,右辺36,右辺37,右辺38,右辺39,右辺40," _
        & "右辺41,右辺42,右辺43,右辺44,右辺45,右辺46,右辺47,右辺48,右辺49,右辺50," _
        & "右辺51,右辺52,右辺53,右辺54,右辺55,右辺56,右辺57,右辺58,右辺59,右辺60," _
        & "右辺61,右辺62,右辺63,右辺64,右辺65,右辺66,右辺67,右辺68,右辺69,右辺70," _
        & "右辺71,右辺72,右辺73,右辺74,右辺75,右辺76,右辺77,右辺78,右辺79,右辺80," _
        & "右辺81,右辺82,右辺83,右辺84," _
        & "正誤01,正誤02,正誤03,正誤04,正誤05,正誤06,正誤07,正誤08,正誤09,正誤10," _
        & "正誤11,正誤12,正誤13,正誤14,正誤15,正誤16,正誤17,正誤18,正誤19,正誤20," _
        & "正誤21,正誤22,正誤23,正誤24,正誤25,正誤26,正誤27,正誤28,正誤29,正誤30," _
        & "正誤31,正誤32,正誤33,正誤34,正誤35,正誤36,正誤37,正誤38,正誤39,正誤40," _
        & "正誤41,正誤42,正誤43,正誤44,正誤45,正誤46,正誤47,正誤48,正誤49,正誤50," _
        & "正誤51,正誤52,正誤53,正誤54,正誤55,正誤56,正誤57,正誤58,正誤59,正誤60," _
        & "正誤61,正誤62,正誤63,正誤64,正誤65,正誤66,正誤67,正誤68,正誤69,正誤70," _
        & "正誤71,正誤72,正誤73,正誤74,正誤75,正誤76,正誤77,正誤78,正誤79,正誤80," _
        & "正誤81,正誤82,正誤83,正誤84"
        FDWFLD(0, 2) = "D,N,N,N,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X"
        FDWFLD(0, 3) = "1,1,1,1,1,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84"
        FDWFLD(0, 4) = "8,3,4,3,20,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2"
        ' Row 1 describes 保険者マスタ with 18 columns, and its type list also has 18 entries.
        FDWFLD(1, 0) = "保険者マスタ"
        FDWFLD(1, 1) = "TCD,HCD,HCD8,PARENTCD,DIV,DIVX,TNM,HNM,ZIP,ADD1,ADD2" _
        & ",SEL,SEL2,ZKM,OLDKBN,OLDHCD,NEWHCD,KOUKBN"
        FDWFLD(1, 2) = "N,N,N,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N"
        FDWFLD(1, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(1, 4) = "3,4,9,4,2,2,8,20,8,30,30,2,2,2,2,4,4,2"

        ' With the default "0" the insurer master is read at once; any other value only records
        ' the layouts.
        If FLG = "0" Then
            保険者マスタ_READ()
        End If

    End Function

    ''' <summary>
    ''' 基01CHK
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基01CHK(ByVal g選択 As Integer) As Boolean
        Dim READ_DR As OdbcDataReader = Nothing
        Dim C_SQL As String = ""

        ' Each selected 様式1H row carries its key fields plus H013, the single field this check
        ' examines.
        C_SQL = "SELECT "
        C_SQL = C_SQL & " tb1.年度 As tb1_年度"
        C_SQL = C_SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        C_SQL = C_SQL & ", tb1.保険者番号 As tb1_保険者番号"
        C_SQL = C_SQL & ", tb1.H013 As tb1_H013"
        C_SQL = C_SQL & " FROM 様式1H As tb1 "
        ' Rows are limited to the current year and prefecture. With g選択=0 only insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is kept; with 1, only insurers whose SEL in 保険者マスタ is 1, as set by SELSET.
        ' Any other value matches no row, because both branches compare g選択 to a constant.
        C_SQL = C_SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基01CHK = False
        ' The result starts as False and becomes True after the Try block, which is reached only
        ' without an exception, since the Catch rethrows. An empty result still gives True.
        Try
            '  READ実行
            READ_DR = dbj.ExecuteSql2(C_SQL)
            ' Each result row becomes one new CHERRW column.
            If READ_DR.HasRows Then
                Do Until Not READ_DR.Read

                    Dim tb1_年度 As Date = READ_DR("tb1_年度")

                    ' OUTCNT is shared and incremented before use, so rows go after existing
                    ' columns: with OUTCNT at 3, the next row lands in column 4.
                    OUTCNT = OUTCNT + 1

                    ' ReDim Preserve can only grow the last dimension, which is why the column is
                    ' the second subscript; the first stays fixed at 0 to 400.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = READ_DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = READ_DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = READ_DR("tb1_保険者番号")
                    ' The row is tagged as pattern 29 of 様式第２, with its single check code K020001
                    ' in slot 5, the first code position.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 29
                    CHERRW(dc.様式名, OUTCNT) = "様式第２"
                    CHERRW(5, OUTCNT) = "K020001"
                    ' The left side (slot 89) is H013 as a yyyy/MM/dd date, or empty when it is
                    ' NULL.
                    CHERRW(89, OUTCNT) = If(IsDBNull(READ_DR("tb1_H013")) = True, "", DateTime.Parse(READ_DR("tb1_H013")).ToString("yyyy/MM/dd"))
                    ' The right side (slot 173) is always a single space.
                    CHERRW(173, OUTCNT) = If(True, " ", "")
                    ' The result (slot 257) is × when H013 is NULL and ○ otherwise, so K020001
                    ' fails exactly when H013 is missing.
                    CHERRW(257, OUTCNT) = If(IsDBNull(READ_DR("tb1_H013")) = True, "×", "○")

                Loop
            End If
            ' Clearing after Dispose lets Finally skip this reader on the normal path.
            READ_DR.Dispose()
            READ_DR = Nothing

        Catch ex As Exception
            Throw New Exception("基01CHK " & ex.Message, ex)
        Finally
            ' This reached only when reading threw before the reader was cleared.
            If Not READ_DR Is Nothing Then
                READ_DR.Dispose()
            End If
        End Try
        基01CHK = True
    End Function
End Class
