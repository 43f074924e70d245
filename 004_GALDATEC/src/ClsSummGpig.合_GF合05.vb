' Rebuilds monthly GETUF05 totals and provides small lookup helpers over the same database
' connection. 合_GF合05 first calls cm.Data_Insert once per month from gskbn1 to gskbn2. Then, in
' one transaction, it sums 28 G0F columns per nendo, tuki and tcd over the rows whose 保険者マスタ
' NEWHCD equals gikbn1, and writes each group's sums into the row whose hcd is gikbn1. Refer,
' Refer2 and the three Exist overloads build a SELECT from caller-supplied table, column and
' condition text and read only the first row; Refer passes the cell to GetValue, which turns NULL
' into "0" or "". GetWareki and GetSeireki convert year prefixes through the GENGO and GENGO2
' range tables, and ERRCD削 clears GNERR rows with an empty ERRCD; methods with a Try block rethrow
' failures with their own name prefixed to the message.
Imports System.Data.Odbc

Partial Public Class ClsSummGpig

#Region "Main Data Create"

    ''' <summary>
    ''' GF合05
    ''' </summary>
    Public Function 合_GF合05() As Boolean

        ' Returns True only after the commit; any failure rolls back when ConFlg is set and is
        ' rethrown, so a call that completes never returns False.
        Dim r1 As OdbcDataReader = Nothing

        Dim rtn As Boolean = False

        Dim sql1 As String
        Dim sql7 As String
        Dim sql2 As String

        Dim ym As String

        Dim dt1 As String
        Dim dt2 As String

        ' dt1 walks forward from gskbn1 one month at a time, while gskbn1 itself stays unchanged
        ' because sql7 below reuses it as the lower bound of the BETWEEN range.
        dt1 = gskbn1
        dt2 = gskbn2

        ' The Do…Loop Until form runs the body before testing, so cm.Data_Insert is called at
        ' least once even when gskbn1 is already past gskbn2.
        Do
            cm.Data_Insert("GETUF05", gﾈﾝﾄﾞ,
                            dt1, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gikbn1, gdiv)

            ' DateAdd returns a Date that is stored back into the String dt1, so the Until test is
            ' a text comparison of dt1 against dt2.
            dt1 = DateAdd("m", 1, dt1)

        Loop Until dt1 > dt2

        ' Shared WHERE and GROUP BY tail: nendo and tuki are compared as quoted text, with single
        ' quotes doubled in the month bounds, tcd is compared as a number, and the correlated
        ' subquery keeps only rows whose own TCD and HCD map to NEWHCD = gikbn1 in 保険者マスタ.
        sql7 = " where tb1.nendo = '" & gﾈﾝﾄﾞ & "'"
        sql7 = sql7 & " and tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString()
        sql7 = sql7 & " and tb1.tuki between '" & Replace(gskbn1, "'", "''") & "' and '" & Replace(gskbn2, "'", "''") & "' and "
        sql7 = sql7 & " (select NEWHCD from 保険者マスタ where  TCD = tb1.TCD and HCD = tb1.HCD) = " & gikbn1.ToString()
        ' Grouping by nendo, tuki and tcd but not hcd merges every matching hcd into one row per
        ' month. Example: rows with HCD 11 (G0F540 = 3) and HCD 12 (G0F540 = 4), both mapped to
        ' NEWHCD 7 with gikbn1 = 7, form one group with tb1_G0F540 = 7.
        sql7 = sql7 & " group by nendo, tuki, tcd;"


        ' Each sum gets a tb1_ alias so the update loop can read it by name; sql7 is appended last
        ' because it supplies the WHERE and GROUP BY clauses.
        sql1 = "select "
        sql1 = sql1 & " NENDO"
        sql1 = sql1 & ",TUKI"
        sql1 = sql1 & ",TCD"
        sql1 = sql1 & ",sum(G0F540) as tb1_G0F540"
        sql1 = sql1 & ",sum(G0F541) as tb1_G0F541"
        sql1 = sql1 & ",sum(G0F542) as tb1_G0F542"
        sql1 = sql1 & ",sum(G0F543) as tb1_G0F543"
        sql1 = sql1 & ",sum(G0F544) as tb1_G0F544"
        sql1 = sql1 & ",sum(G0F545) as tb1_G0F545"
        sql1 = sql1 & ",sum(G0F546) as tb1_G0F546"
        sql1 = sql1 & ",sum(G0F547) as tb1_G0F547"
        sql1 = sql1 & ",sum(G0F548) as tb1_G0F548"
        sql1 = sql1 & ",sum(G0F549) as tb1_G0F549"
        sql1 = sql1 & ",sum(G0F550) as tb1_G0F550"
        sql1 = sql1 & ",sum(G0F551) as tb1_G0F551"
        sql1 = sql1 & ",sum(G0F552) as tb1_G0F552"
        sql1 = sql1 & ",sum(G0F553) as tb1_G0F553"
        sql1 = sql1 & ",sum(G0F554) as tb1_G0F554"
        sql1 = sql1 & ",sum(G0F555) as tb1_G0F555"
        sql1 = sql1 & ",sum(G0F556) as tb1_G0F556"
        sql1 = sql1 & ",sum(G0F557) as tb1_G0F557"
        sql1 = sql1 & ",sum(G0F558) as tb1_G0F558"
        sql1 = sql1 & ",sum(G0F559) as tb1_G0F559"
        sql1 = sql1 & ",sum(G0F560) as tb1_G0F560"
        sql1 = sql1 & ",sum(G0F561) as tb1_G0F561"
        sql1 = sql1 & ",sum(G0F562) as tb1_G0F562"
        sql1 = sql1 & ",sum(G0F563) as tb1_G0F563"
        sql1 = sql1 & ",sum(G0F564) as tb1_G0F564"
        sql1 = sql1 & ",sum(G0F565) as tb1_G0F565"
        sql1 = sql1 & ",sum(G0F570) as tb1_G0F570"
        sql1 = sql1 & ",sum(G0F571) as tb1_G0F571"
        sql1 = sql1 & " from GETUF05 as tb1"
        sql1 = sql1 & sql7

        Try

            ' The transaction is opened before the read so that all per-group updates commit or
            ' roll back together.
            db.BeginTransaction()

            r1 = db.ExecuteSql2(sql1, -1)
            If r1.HasRows Then
                While r1.Read()
                    ym = ""
                    ' The key is rebuilt from the grouped row's own nendo, tuki and tcd, with hcd
                    ' fixed to gikbn1, so each update targets the gikbn1 row of that month; if no
                    ' such row exists the update changes nothing.
                    ym = ym & " where nendo = '" & r1("nendo") & "'"
                    ym = ym & " and tuki =  " & "'" & r1("tuki") & "'"
                    ym = ym & " and tcd = " & r1("tcd")
                    ym = ym & " and hcd = " & gikbn1.ToString()

                    ' Each summed column overwrites the column of the same name in the target row;
                    ' continuing the example, that row's G0F540 becomes 7 whatever it held before.
                    sql2 = "update GETUF05 set "
                    sql2 = sql2 & " G0F540 = " & r1("tb1_G0F540")
                    sql2 = sql2 & ",G0F541 = " & r1("tb1_G0F541")
                    sql2 = sql2 & ",G0F542 = " & r1("tb1_G0F542")
                    sql2 = sql2 & ",G0F543 = " & r1("tb1_G0F543")
                    sql2 = sql2 & ",G0F544 = " & r1("tb1_G0F544")
                    sql2 = sql2 & ",G0F545 = " & r1("tb1_G0F545")
                    sql2 = sql2 & ",G0F546 = " & r1("tb1_G0F546")
                    sql2 = sql2 & ",G0F547 = " & r1("tb1_G0F547")
                    sql2 = sql2 & ",G0F548 = " & r1("tb1_G0F548")
                    sql2 = sql2 & ",G0F549 = " & r1("tb1_G0F549")
                    sql2 = sql2 & ",G0F550 = " & r1("tb1_G0F550")
                    sql2 = sql2 & ",G0F551 = " & r1("tb1_G0F551")
                    sql2 = sql2 & ",G0F552 = " & r1("tb1_G0F552")
                    sql2 = sql2 & ",G0F553 = " & r1("tb1_G0F553")
                    sql2 = sql2 & ",G0F554 = " & r1("tb1_G0F554")
                    sql2 = sql2 & ",G0F555 = " & r1("tb1_G0F555")
                    sql2 = sql2 & ",G0F556 = " & r1("tb1_G0F556")
                    sql2 = sql2 & ",G0F557 = " & r1("tb1_G0F557")
                    sql2 = sql2 & ",G0F558 = " & r1("tb1_G0F558")
                    sql2 = sql2 & ",G0F559 = " & r1("tb1_G0F559")
                    sql2 = sql2 & ",G0F560 = " & r1("tb1_G0F560")
                    sql2 = sql2 & ",G0F561 = " & r1("tb1_G0F561")
                    sql2 = sql2 & ",G0F562 = " & r1("tb1_G0F562")
                    sql2 = sql2 & ",G0F563 = " & r1("tb1_G0F563")
                    sql2 = sql2 & ",G0F564 = " & r1("tb1_G0F564")
                    sql2 = sql2 & ",G0F565 = " & r1("tb1_G0F565")
                    sql2 = sql2 & ",G0F570 = " & r1("tb1_G0F570")
                    sql2 = sql2 & ",G0F571 = " & r1("tb1_G0F571")
                    sql2 = sql2 & ym


                    db.ExecuteSql(sql2, -1)

                End While
            End If
            db.CommitTransaction()
            rtn = True

        Catch ex As Exception

            ' Rollback depends on ConFlg; the original exception is kept as InnerException while
            ' the message gains the method name.
            If ConFlg Then db.RollbackTransaction()
            Throw New Exception("合_GF合05 " & ex.Message, ex)

        Finally

            ' Runs on both paths, so the reader is released even when an update or the commit
            ' throws.
            If r1 IsNot Nothing Then r1.Dispose()

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 項目参照汎用関数(デフォルト表示)
    ''' </summary>
    ''' <param name="pTable">テーブル名(複数可) ,で連結</param>
    ''' <param name="pItem">選択項目 ,で連結</param>
    ''' <param name="pCond">条件(WHERE以降を指定)</param>
    ''' <param name="pDsn">DB接続ネーム(通常使いません)</param>
    ''' <returns>
    ''' 実データ 項目の型に応じた値を返す
    ''' </returns>
    Public Function Refer(ByVal pTable As String,
                          ByVal pItem As String,
                          Optional ByVal pCond As String = "",
                          Optional ByVal pDsn As String = "") As String

        ' Returns the first row's value of one column or expression as text. A pItem containing +,
        ' -, * or / is treated as a numeric expression; otherwise the column's type is looked up
        ' in the schema of pTable. With no rows the result is "0" for numeric and "" otherwise.
        Refer = ""

        Dim wCalc As Boolean = False

        Dim r1 As OdbcDataReader = Nothing
        'データ選択用レコード
        Dim wsql As String = ""
        'SQL文
        Dim wSchema As New DataTable
        'スキーマ情報
        Dim wType As String
        'データ型
        Dim wNumFlg As Boolean = False

        'pItem部分だけ連結
        If pItem.IndexOf("+") >= 0 Or
                        pItem.IndexOf("-") >= 0 Or
                        pItem.IndexOf("*") >= 0 Or
                        pItem.IndexOf("/") >= 0 Then
            '計算項目
            wCalc = True
            wNumFlg = True
            ' The alias lets GetValue find the expression's result under the fixed name "item"; a
            ' column name that merely contains a hyphen or slash also takes this path.
            pItem = pItem & " as item"
        End If

        'SQL文作成
        wsql = "SELECT " & pItem & " FROM " & pTable
        '条件設定する場合
        If pCond <> "" Then
            wsql = wsql & " Where " & pCond
        End If
        wsql = wsql & ";"

        Try

            '非計算項目はデータ取得する前に形式を調べる
            If Not wCalc Then
                'テーブルスキーマ取得（'小文字で連結されている）
                wSchema = db.GetSchema(pTable.ToLower)
                For indexA = 0 To wSchema.Rows.Count - 1
                    '項目マッチしたら型を調べる
                    If wSchema.Rows(indexA)("COLUMN_NAME").ToString = pItem.ToLower Then
                        wType = wSchema.Rows(indexA)("TYPE_NAME")

                        ' Any type name containing "char", "date" or "time" counts as text, so the
                        ' varchar and timestamp tests add no further cases; every other matched
                        ' type counts as a number. If no column matches, wNumFlg stays False and
                        ' the value is treated as text.
                        If wType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            wType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            wType.IndexOf("date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            wType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            wType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            wNumFlg = False
                            Exit For
                        Else
                            wNumFlg = True
                            Exit For
                        End If
                    End If
                Next
            End If

            'データ取得
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                ' Only the first row is read; any further rows are ignored.
                r1.Read()
                If wCalc Then
                    Refer = GetValue(r1, "item", wNumFlg)
                Else
                    Refer = GetValue(r1, pItem, wNumFlg)
                End If
            Else
                If wNumFlg Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If

        Catch ex As Exception

            Throw New Exception("Refer " & ex.Message, ex)

        Finally

            If r1 IsNot Nothing Then r1.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' 項目参照汎用関数(数値型のみ)
    ''' </summary>
    ''' <param name="pTable">テーブル名(複数可) ,で連結</param>
    ''' <param name="pItem">選択項目 ,で連結</param>
    ''' <param name="pCond">条件(WHERE以降を指定)</param>
    ''' <param name="pDsn">DB接続ネーム(通常使いません)</param>
    ''' <returns>
    ''' 実データ
    ''' </returns>
    Public Function Refer2(ByVal pTable As String,
                           ByVal pItem As String,
                           Optional ByVal pCond As String = "",
                           Optional ByVal pDsn As String = "") As Decimal

        ' Numeric variant: there is no schema lookup, the first column of the first row is
        ' converted to Decimal, and a query with no rows leaves 0. The operator test only adds the
        ' "item" alias, since the value is read by position.
        Refer2 = 0

        Dim r1 As OdbcDataReader = Nothing
        'データ選択用レコード
        Dim wsql As String = ""
        'SQL文
        Dim wSchema As New DataTable
        'スキーマ情報

        'pItem部分だけ連結
        If pItem.IndexOf("+") >= 0 Or
                        pItem.IndexOf("-") >= 0 Or
                        pItem.IndexOf("*") >= 0 Or
                        pItem.IndexOf("/") >= 0 Then

            pItem = pItem & " as item"
        End If

        'SQL文作成
        wsql = "SELECT " & pItem & " FROM " & pTable
        '条件設定する場合
        If pCond <> "" Then
            wsql = wsql & " Where " & pCond
        End If
        wsql = wsql & ";"

        Try

            'データ取得
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                r1.Read()
                Refer2 = r1(0)
            End If

        Catch ex As Exception

            Throw New Exception("Refer2 " & ex.Message, ex)

        Finally

            If r1 IsNot Nothing Then r1.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' チェック用
    ''' </summary>
    ''' <param name="pKbn">1:あり、2:なし</param>
    Public Function Exist(ByVal pKbn As Integer,
                          ByVal pData As String,
                          ByVal pTable As String,
                          ByVal pItem As String,
                          Optional ByVal pCond As String = "") As Boolean

        ' pKbn 1 asks whether a row with pItem = pData exists, and any other value asks whether
        ' there is none. Example: pKbn 2 with no matching row returns True. This overload quotes
        ' pData as text, doubling its single quotes, and pCond is ANDed onto the match.
        Exist = False

        Dim r1 As OdbcDataReader
        'データ選択用レコード
        Dim wsql As String = ""
        'SQL文

        'SQL文作成
        wsql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & "'" & Replace(pData, "'", "''") & "'"
        '条件設定する場合
        If pCond <> "" Then
            wsql = wsql & " AND " & pCond
        End If
        wsql = wsql & ";"

        Try
            'データ取得
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                '指定あり
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                '指定なし
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            r1.Dispose()
        Catch ex As Exception

            Throw New Exception("Exist " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' チェック用
    ''' </summary>
    ''' <param name="pKbn">1:あり、2:なし</param>
    Public Function Exist(ByVal pKbn As Integer,
                          ByVal pData As Long,
                          ByVal pTable As String,
                          ByVal pItem As String,
                          Optional ByVal pCond As String = "") As Boolean

        ' Same rule as the String overload, but pData is placed unquoted as a whole number.
        Exist = False

        Dim r1 As OdbcDataReader
        'データ選択用レコード
        Dim wsql As String = ""
        'SQL文

        'SQL文作成
        wsql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData
        '条件設定する場合
        If pCond <> "" Then
            wsql = wsql & " AND " & pCond
        End If
        wsql = wsql & ";"

        Try
            'データ取得
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                '指定あり
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                '指定なし
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            r1.Dispose()
        Catch ex As Exception

            Throw New Exception("Exist " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Same rule again, with a Decimal pData placed unquoted in its text form.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer,
                          ByVal pData As Decimal,
                          ByVal pTable As String,
                          ByVal pItem As String,
                          Optional ByVal pCond As String = "") As Boolean

        Exist = False

        Dim r1 As OdbcDataReader
        'データ選択用レコード
        Dim wsql As String = ""
        'SQL文

        'SQL文作成
        wsql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData
        '条件設定する場合
        If pCond <> "" Then
            wsql = wsql & " AND " & pCond
        End If
        wsql = wsql & ";"

        Try
            'データ取得
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                '指定あり
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                '指定なし
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            r1.Dispose()
        Catch ex As Exception

            Throw New Exception("Exist " & ex.Message, ex)

        End Try

    End Function


#End Region

#Region "コモン処理"

    ''' <summary>
    ''' 元号を取得
    ''' </summary>
    Public Function GetWareki(ByVal pDate As String) As String

        ' Returns the era name from the GENGO row whose SDATE..EDATE range holds pDate, followed
        ' by a space and the era year. The range test compares text, so pDate must share the
        ' SDATE/EDATE format and begin with a four-digit year. With no matching row the result is
        ' "".
        GetWareki = ""

        Dim rtn As String
        Dim num As String

        Dim r1 As OdbcDataReader = Nothing

        Dim wsql As String = ""

        wsql = "SELECT * FROM GENGO Where SDATE <= " & "'" & Replace(pDate, "'", "''") & "'" &
                   " AND EDATE >= " & "'" & Replace(pDate, "'", "''") & "'" & ";"

        Try
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                r1.Read()

                rtn = r1("GENGO")
                num = r1("SDATE")
                num = num.Substring(0, 4)
                ' Era year = year of pDate − year of SDATE + 1, so the starting year counts as
                ' year 1. Example: an SDATE beginning with year Y and a pDate beginning with Y+3
                ' give 4. The integer is stored back into the String num.
                num = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(num) + 1
                GetWareki = rtn & " " & num.ToString()
            End If

        Catch ex As Exception

            Throw New Exception("GetWareki " & ex.Message, ex)

        Finally

            If r1 IsNot Nothing Then r1.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' 西暦を取得
    ''' </summary>
    Public Function GetSeireki(ByVal pDate As String) As String

        ' Finds the GENGO2 row whose text range holds pDate, adds its ADDNEN to the number in
        ' pDate's first two characters, and keeps the rest of pDate unchanged. Example: pDate
        ' "05xxxx" with ADDNEN 1000 gives "1005xxxx". With no matching row the result is "".
        GetSeireki = ""

        Dim num As String

        Dim r1 As OdbcDataReader = Nothing

        Dim wsql As String = ""

        wsql = "SELECT * FROM GENGO2 Where SDATE <= " & "'" & Replace(pDate, "'", "''") & "'" &
                   " AND EDATE >= " & "'" & Replace(pDate, "'", "''") & "'" & ";"

        Try
            r1 = db.ExecuteSql2(wsql, -1)

            If r1.HasRows Then
                r1.Read()

                num = r1("ADDNEN")
                num = Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(num)
                GetSeireki = num.ToString() & pDate.Substring(2)
            End If

        Catch ex As Exception

            Throw New Exception("GetSeireki " & ex.Message, ex)

        Finally

            If r1 IsNot Nothing Then r1.Dispose()

        End Try

    End Function

#End Region

#Region "エラー処理"

    ''' <summary>
    ''' Deletes the GNERR rows whose ERRCD equals the empty string, returns True on success and
    ''' otherwise rethrows with the method name; rows whose ERRCD is NULL do not match this test. It
    ''' opens no transaction of its own.
    ''' </summary>
    Public Function ERRCD削() As Boolean

        ERRCD削 = False

        Dim sql1 As String

        sql1 = "  Delete From GNERR as tb1 "
        sql1 = sql1 & " where tb1.ERRCD = '' "

        Try
            db.ExecuteSql(sql1, -1)
            ERRCD削 = True

        Catch ex As Exception
            Throw New Exception("ERRCD削 " & ex.Message, ex)

        Finally
        End Try

    End Function


    ''' <summary>
    ''' 値取得汎用処理
    ''' </summary>
    ''' <param name="myReader">DataReader</param>
    ''' <param name="strName">項目名</param>
    ''' <param name="pNum">数値項目の場合True</param>
    Public Function GetValue(ByVal myReader As System.Data.Odbc.OdbcDataReader,
                             ByVal strName As String,
                             ByVal pNum As Boolean) As String

        ' Reads a column by name, and GetOrdinal throws if that name is absent from the result. A
        ' NULL becomes "0" when pNum is True and "" otherwise; any other value is returned through
        ' ToString.
        GetValue = ""

        Dim num As Integer = 0

        num = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(num) Then
            If pNum Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(num).ToString()
        End If

    End Function

#End Region


End Class
