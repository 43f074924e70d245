Option Explicit On

Imports LANRITRA.COMMON
Imports LANRITRA.EXCEL
Imports LANRITRA.ERRCLASS
Imports LANRITRA.FDBClass
Imports LANRITRA.MAIN02
Imports LANRITRA.ComFunction
Partial Public Class FPDCLASSck
#Region "その他"

    ''' <summary>
    '''　貧血の有無(4F3)=have1('21':1,'22':2,'23':3,'24':4,'25':5)は複数回答可(新規追加・削除も可)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>2020/8/6 メイン画面と点検画面の整合性が取れているか[贫血]</remarks>
    Public Function 基FD024F3入1(gINDX As Integer,
                                 gNO1 As Integer, gNO2 As Integer,
                                 gNO3 As Integer, gNO4 As Integer,
                                 gNO5 As Integer) As Boolean
        Dim WS00 As String = ""

        Try
            ' Without the input grid nothing can be matched, so the method returns False at once
            ' instead of raising; every other completed path returns True.
            If 入力WK Is Nothing Then
                Return False
            End If

            WS00 = ""
            ' Each column of the grid is one input record and its rows are fields, so the loop
            ' walks the second dimension: rows 1 to 5 carry values, 21 to 23 the year and key
            ' numbers, 24 the number compared with gNO1 to gNO5, and 25 the form code.
            For C As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The first column whose row 0 is Nothing or empty ends the scan, so filled
                ' columns after a gap are never read.
                If 入力WK(0, C) Is Nothing = True Then Exit For
                If 入力WK(0, C) = "" Then Exit For

                Dim WS01 As String = 入力WK(21, C)                                  '年度(西暦)
                ' Row 21 must hold at least eight characters. Its first eight are split into year,
                ' month and day with slashes, so "20190401" becomes "2019/04/01". A shorter value
                ' makes Substring throw, and the error is rethrown with the method name.
                Dim WS02 As String = WS01.Substring(0, 4) + "/" +
                                WS01.Substring(4, 2) + "/" +
                                WS01.Substring(6, 2)                                '処理年月
                ' WS03 and WS04 feed only the 省令8条 lookup; the WHERE clauses read rows 22 and 23
                ' again directly.
                Dim WS03 As String = 入力WK(22, C)                                  '都道府県番号
                Dim WS04 As String = 入力WK(23, C)                                  '保険者番号
                '**項目確定用文字列 
                If 入力WK(25, C) = "4F3" And
                    (CDbl(入力WK(24, C)) = gNO1 Or CDbl(入力WK(24, C)) = gNO2 Or
                    CDbl(入力WK(24, C)) = gNO3 Or CDbl(入力WK(24, C)) = gNO4 Or
                    CDbl(入力WK(24, C)) = gNO5) And CDbl(ワーク参照2("CONTL", "SEL",
                                                "NENDO = " & 入力WK(21, C) &
                                                " AND TCD = " & 入力WK(22, C) & " AND HCD = " & 入力WK(23, C), 0)) = 1 Then  'ｾﾚｸﾄ 【契約書】
                    ' A record reaches here only when row 25 is "4F3", row 24 converts to one of
                    ' gNO1 to gNO5, and the ワーク参照2 result for its year and key numbers converts to
                    ' 1. CDbl makes "21" and "21.0" equal. VB's And evaluates every operand, so
                    ' the lookup and CDbl of row 24 run for every record, and a non-numeric row 24
                    ' throws even when the form code differs.
                    Dim WS15 As String = ""

                    ' WS15 is the separator placed before each SET item. It stays empty until the
                    ' first item is written and then becomes a comma, so the list never starts
                    ' with a comma.
                    WS15 = ""
                    WS00 = ""
                    WS00 = WS00 & "UPDATE 様式24HF03"
                    WS00 = WS00 & "   SET "

                    ' gNO1 fills five columns of 様式24HF03. Each name is a fixed prefix plus gINDX
                    ' as two digits, so with gINDX 3 the first becomes H01003. Row 1 goes through
                    ' ToSqlTextLiteral, while rows 2 to 5 go through 数値項目値.
                    If CDbl(入力WK(24, C)) = gNO1 Then
                        WS00 = WS00 & WS15 & "H010" & gINDX.ToString("00") &
                           " = " & ToSqlTextLiteral(入力WK(1, C))                                  '１：有,2：無
                        WS15 = ","
                    End If
                    ' The item test repeats for each column, so adding or dropping a column only
                    ' touches its own block.
                    If CDbl(入力WK(24, C)) = gNO1 Then
                        WS00 = WS00 & WS15 & "H071" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(2, C))                                      '選択回答
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO1 Then
                        WS00 = WS00 & WS15 & "H078" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(3, C))                                      '明治40～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO1 Then
                        WS00 = WS00 & WS15 & "H079" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(4, C))                                      '平成元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO1 Then
                        WS00 = WS00 & WS15 & "H080" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(5, C))                                      '令和元～
                        WS15 = ","
                    End If
                    ' gNO3 writes the same input rows 2 to 5 into a different group of 様式24HF03
                    ' columns, H081 and H088 to H090, with nothing for row 1.
                    If CDbl(入力WK(24, C)) = gNO3 Then
                        WS00 = WS00 & WS15 & "H081" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(2, C))                                        '選択回答
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO3 Then
                        WS00 = WS00 & WS15 & "H088" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(3, C))                                        '明治40～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO3 Then
                        WS00 = WS00 & WS15 & "H089" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(4, C))                                        '平成元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO3 Then
                        WS00 = WS00 & WS15 & "H090" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(5, C))                                        '令和元～
                        WS15 = ","
                    End If
                    'データセット
                    WS00 = WS00 & WS15 & "省令8条 = " &
                           ToSqlTextLiteral(ワーク参照2("CONTL", "算定省令", "NENDO=" & 数値項目値(WS01) & " AND TCD=" &
                           数値項目値(WS03) & " AND HCD=" & 数値項目値(WS04), 0))
                    WS15 = ","
                    ' 省令8条 is appended to the 様式24HF03 statement for every matching record, after
                    ' the item columns; when neither gNO1 nor gNO3 matched, it is the only SET
                    ' item. Its lookup uses the raw row 21 value, while this WHERE uses the
                    ' slashed form in WS02.
                    WS00 = WS00 & " WHERE "
                    WS00 = WS00 & "年度 = " & ToSqlTextLiteral(WS02)                      '年度
                    WS00 = WS00 & " AND 都道府県番号 = " & 数値項目値(入力WK(22, C))      '都道府県番号
                    WS00 = WS00 & " AND 保険者番号 = " & 数値項目値(入力WK(23, C))        '保険者番号
                    ' The first statement is built for every matching record but runs only for
                    ' gNO1 and gNO3; the other numbers update 様式24HF032 below.
                    If CDbl(入力WK(24, C)) = gNO1 Or CDbl(入力WK(24, C)) = gNO3 Then
                        Me.DBC.ExecuteSql5(WS00)
                    End If
                    ' Text and separator are reset so the second statement starts from a fresh SET
                    ' list.
                    WS15 = ""
                    WS00 = ""
                    WS00 = WS00 & "UPDATE 様式24HF032"
                    WS00 = WS00 & "   SET "
                    ' gNO2, gNO4 and gNO5 each map rows 2 to 5 to their own four columns of
                    ' 様式24HF032 with the same two-digit gINDX suffix; for example gNO4 with gINDX
                    ' 3 sets H09103, H09803, H09903 and H10003.
                    If CDbl(入力WK(24, C)) = gNO2 Then
                        WS00 = WS00 & WS15 & "H111" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(2, C))                                      '選択回答
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO2 Then
                        WS00 = WS00 & WS15 & "H118" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(3, C))                                      '明治40～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO2 Then
                        WS00 = WS00 & WS15 & "H119" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(4, C))                                      '平成元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO2 Then
                        WS00 = WS00 & WS15 & "H120" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(5, C))                                      '令和元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO4 Then
                        WS00 = WS00 & WS15 & "H091" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(2, C))                                        '選択回答
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO4 Then
                        WS00 = WS00 & WS15 & "H098" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(3, C))                                        '明治40～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO4 Then
                        WS00 = WS00 & WS15 & "H099" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(4, C))                                        '平成元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO4 Then
                        WS00 = WS00 & WS15 & "H100" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(5, C))                                        '令和元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO5 Then
                        WS00 = WS00 & WS15 & "H101" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(2, C))                                        '選択回答
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO5 Then
                        WS00 = WS00 & WS15 & "H108" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(3, C))                                        '明治40～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO5 Then
                        WS00 = WS00 & WS15 & "H109" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(4, C))                                        '平成元～
                        WS15 = ","
                    End If
                    If CDbl(入力WK(24, C)) = gNO5 Then
                        WS00 = WS00 & WS15 & "H110" & gINDX.ToString("00") &
                           " = " & 数値項目値(入力WK(5, C))                                        '令和元～
                        WS15 = ","
                    End If
                    'データセット
                    WS00 = WS00 & " WHERE "
                    WS00 = WS00 & "年度 = " & ToSqlTextLiteral(WS02)                    '年度
                    WS00 = WS00 & " AND 都道府県番号 = " & 数値項目値(入力WK(22, C))    '都道府県番号
                    WS00 = WS00 & " AND 保険者番号 = " & 数値項目値(入力WK(23, C))      '保険者番号
                    ' For gNO1 and gNO3 the SET list above stays empty, and this test keeps that
                    ' statement from running. If two gNO arguments hold the same number, a record
                    ' passes both tests and both tables are updated.
                    If CDbl(入力WK(24, C)) = gNO2 Or CDbl(入力WK(24, C)) = gNO4 Or CDbl(入力WK(24, C)) = gNO5 Then
                        Me.DBC.ExecuteSql5(WS00)
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any failure, whether a short date string, a non-numeric number or a database error,
            ' is rethrown with the method name in front and the original as the inner exception.
            Throw New Exception("基FD024F3入1 " & ex.Message, ex)
        End Try

        ' True means the scan finished; it does not say whether any record matched.
        Return True
    End Function
    ''' <summary>
    ''' 「貧血の有無(4F3)」=1、選択回答のHカラムが有効でない行がある場合
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>2020/8/7 作成 2020/8/13 貼り付け後メイン画面の整合性チェックでエラーEL001が発生する不具合を修正</remarks>
    Public Function 基FD024F3入2() As Boolean
        ' The scan follows the same rules as 基FD024F3入1, but only number 21 of form "4F3" is
        ' handled, and only the 入力フラグ column of 様式24HF032 is written.
        Dim WS00 As String = ""

        Try
            If 入力WK Is Nothing Then Return False

            WS00 = ""
            For C As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, C) Is Nothing = True Then Exit For
                If 入力WK(0, C) = "" Then Exit For

                Dim WS01 As String = 入力WK(21, C)                      '年度(西暦)
                Dim WS02 As String = WS01.Substring(0, 4) + "/" +
                                WS01.Substring(4, 2) + "/" +
                                WS01.Substring(6, 2)                    '処理年月
                '**項目確定用文字列 
                If 入力WK(25, C) = "4F3" And CDbl(入力WK(24, C)) = 21 And
                    CDbl(ワーク参照2("CONTL", "SEL",
                                                "NENDO = " & 入力WK(21, C) &
                                                " AND TCD = " & 入力WK(22, C) & " AND HCD = " & 入力WK(23, C), 0)) = 1 Then  'ｾﾚｸﾄ 【契約書】
                    ' A record gets here when its form code is "4F3", row 24 converts to 21 and
                    ' the ワーク参照2 result converts to 1; as before, every And operand is evaluated
                    ' for each record.
                    Dim WS15 As String = ""

                    WS15 = ""
                    WS00 = ""
                    WS00 = WS00 & "UPDATE 様式24HF032"
                    WS00 = WS00 & "   SET "
                    ' This repeats the outer test, so it holds for every record that reaches it,
                    ' and the SET list always gets 入力フラグ from row 1 through 数値項目値.
                    If CDbl(入力WK(24, C)) = 21 Then
                        WS00 = WS00 & WS15 & "入力フラグ = " & 数値項目値(入力WK(1, C))
                        WS15 = ","
                    End If
                    WS00 = WS00 & " WHERE "
                    WS00 = WS00 & "年度 = " & ToSqlTextLiteral(WS02)                      '年度
                    WS00 = WS00 & " AND 都道府県番号 = " & 数値項目値(入力WK(22, C))      '都道府県番号
                    WS00 = WS00 & " AND 保険者番号 = " & 数値項目値(入力WK(23, C))        '保険者番号
                    ' This test is likewise always true here, so one UPDATE runs per matching
                    ' record, keyed by the slashed year and rows 22 and 23.
                    If CDbl(入力WK(24, C)) = 21 Then
                        Me.DBC.ExecuteSql5(WS00)
                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD024F3入2 " & ex.Message, ex)
        End Try

        Return True
    End Function
#End Region
#Region "その他"

    ''' <summary>
    ''' 基FD024F3削
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F3削() As Boolean
        Dim WS00 As String = ""

        Try
            ' Each CONTL column is one record. VB's string equality treats Nothing as "", so a
            ' Nothing cell in row 0 also ends the scan. If CONTL itself is Nothing, GetLength
            ' throws and the error is wrapped below.
            For C As Integer = 0 To Me.CONTL.GetLength(1) - 1
                If CONTL(0, C) = "" Then Exit For
                ' Only columns whose rows 106 and 42 convert to 1 and 0 are deleted. 基FD024F3前
                ' takes columns whose row 42 is 1, so no single column is handled by both.
                If CDbl(CONTL(106, C)) = 1 And CDbl(CONTL(42, C)) = 0 Then  'ｾﾚｸﾄ
                    Dim WS01 As String = CONTL(1, C)                        '年度(西暦)
                    ' The row 1 digits are parsed to a Date and turned back into text on
                    ' assignment, so the year in the WHERE takes the current culture's short date
                    ' form rather than the raw digits. Under a Japanese culture, "20190401" gives
                    ' "2019/04/01", with no time part because the time is midnight.
                    Dim WS02 As String = Date.Parse(WS01.Substring(0, 4) & "/" &
                                WS01.Substring(4, 2) & "/" &
                                WS01.Substring(6, 2))                       '処理年月
                    WS00 = ""
                    WS00 = WS00 & "DELETE FROM 様式24HF03"
                    WS00 = WS00 & " WHERE "
                    WS00 = WS00 & "年度 = '" & WS02 & "'"   '年度
                    ' The key numbers from rows 2 and 3 go into the statement unquoted, as they
                    ' stand.
                    WS00 = WS00 & " AND 都道府県番号 = " & CONTL(2, C)      '都道府県番号
                    WS00 = WS00 & " AND 保険者番号 = " & CONTL(3, C)        '保険者番号
                    Me.DBC.ExecuteSql5(WS00)
                End If
            Next
            ' True is returned after the scan whether or not any row was deleted.
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F3削 " & ex.Message, ex)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 基FD024F3前
    ''' </summary>
    ''' <param name="gﾈﾝﾄﾞ"></param>
    ''' <param name="gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F3前(ByVal gﾈﾝﾄﾞ As String,
                               ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WS00 As String = ""


        Try

            WS00 = ""
            For C As Integer = 0 To Me.CONTL.GetLength(1) - 1
                If CONTL(0, C) = "" Then Exit For
                ' A column is selected when four tests pass. Row 2 must equal the prefecture
                ' argument read with Val and padded to two digits, so "7" and "07" both match
                ' "07". Exist on 様式24HF03 for this year and prefecture must return True. Rows 106
                ' and 42 must both convert to 1. Every operand is evaluated, so a non-numeric row
                ' 3 makes Decimal.Parse throw for any non-empty column.
                If CONTL(2, C) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, C)), "様式24HF03", "保険者番号",
                    "年度 = '" & gﾈﾝﾄﾞ & "'" &
                    " AND 都道府県番号 = " & CONTL(2, C)) = True And
                    CDbl(CONTL(106, C)) = 1 And CDbl(CONTL(42, C)) = 1 Then  'ｾﾚｸﾄ
                    WS00 = ""
                    WS00 = WS00 & "Insert Into 様式24HF03"
                    WS00 = WS00 & "  ("
                    WS00 = WS00 & "年度"
                    WS00 = WS00 & ",都道府県番号"
                    WS00 = WS00 & ",保険者番号"
                    WS00 = WS00 & ",H01001"
                    WS00 = WS00 & ",H01002"
                    WS00 = WS00 & ",H01003"
                    WS00 = WS00 & ",H01004"
                    WS00 = WS00 & ",省令8条"
                    WS00 = WS00 & ") Values  ("
                    ' The year argument is inserted quoted as given, or as null when it is blank
                    ' after trimming; it is not reformatted the way the delete methods format row
                    ' 1.
                    WS00 = WS00 & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")   '年度
                    WS00 = WS00 & "," & CONTL(2, C)                                         '都道府県番号
                    WS00 = WS00 & "," & CONTL(3, C)                                         '保険者番号
                    ' The H010 columns with suffixes 01 to 04 and 省令8条 all start as empty strings.
                    ' The UPDATEs in 基FD024F3入1 change only rows that already exist for the same
                    ' year and key numbers.
                    WS00 = WS00 & ",''"
                    WS00 = WS00 & ",''"
                    WS00 = WS00 & ",''"
                    WS00 = WS00 & ",''"
                    WS00 = WS00 & ",''"
                    WS00 = WS00 & ")"
                    Me.DBC.ExecuteSql5(WS00)
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F3前 " & ex.Message, ex)
        End Try

        Return False
    End Function
    ''' <summary>
    ''' 基FD024F32削
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F32削() As Boolean
        Dim WS00 As String = ""

        Try
            ' Selection, date handling and key placement match 基FD024F3削, but rows are deleted
            ' from 様式24HF032.
            For C As Integer = 0 To Me.CONTL.GetLength(1) - 1
                If CONTL(0, C) = "" Then Exit For
                If CDbl(CONTL(106, C)) = 1 And CDbl(CONTL(42, C)) = 0 Then  'ｾﾚｸﾄ

                    Dim WS01 As String = CONTL(1, C)                        '年度(西暦)
                    Dim WS02 As String = Date.Parse(WS01.Substring(0, 4) & "/" &
                                WS01.Substring(4, 2) & "/" &
                                WS01.Substring(6, 2))                       '処理年月
                    WS00 = ""
                    WS00 = WS00 & "DELETE FROM 様式24HF032"
                    WS00 = WS00 & " WHERE "
                    WS00 = WS00 & "年度 = '" & WS02 & "'"           '年度
                    WS00 = WS00 & " AND 都道府県番号 = " & CONTL(2, C)      '都道府県番号
                    WS00 = WS00 & " AND 保険者番号 = " & CONTL(3, C)        '保険者番号
                    Me.DBC.ExecuteSql5(WS00)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD024F32削 " & ex.Message, ex)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' 基FD024F32前
    ''' </summary>
    ''' <param name="gﾈﾝﾄﾞ"></param>
    ''' <param name="gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F32前(ByVal gﾈﾝﾄﾞ As String,
                               ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WS00 As String = ""

        Try

            WS00 = ""
            For C As Integer = 0 To Me.CONTL.GetLength(1) - 1
                If CONTL(0, C) = "" Then Exit For
                ' The matching rules are those of 基FD024F3前, with the Exist check made against
                ' 様式24HF032.
                If CONTL(2, C) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, C)), "様式24HF032", "保険者番号",
                    "年度 = '" & gﾈﾝﾄﾞ & "'" &
                    " AND 都道府県番号 = " & CONTL(2, C)) = True And
                    CDbl(CONTL(106, C)) = 1 And CDbl(CONTL(42, C)) = 1 Then  'ｾﾚｸﾄ
                    WS00 = ""
                    WS00 = WS00 & "Insert Into 様式24HF032"
                    WS00 = WS00 & "  ("
                    WS00 = WS00 & "年度"
                    WS00 = WS00 & ",都道府県番号"
                    WS00 = WS00 & ",保険者番号"
                    ' Only the three key columns are inserted. The answer columns and 入力フラグ keep
                    ' the table's defaults until 基FD024F3入1 or 基FD024F3入2 update them.
                    WS00 = WS00 & ") Values  ("
                    WS00 = WS00 & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")   '年度
                    WS00 = WS00 & "," & CONTL(2, C)                                         '都道府県番号
                    WS00 = WS00 & "," & CONTL(3, C)                                         '保険者番号
                    WS00 = WS00 & ")"
                    Me.DBC.ExecuteSql5(WS00)
                End If
            Next

            Return True

        Catch ex As Exception
            ' Errors are wrapped with the method name, like the other methods here.
            Throw New Exception("基FD024F32前 " & ex.Message, ex)
        End Try

        Return False
    End Function
#End Region
End Class
