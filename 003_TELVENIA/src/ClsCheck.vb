Option Strict Off
Option Explicit On
Imports System.Data.Odbc

Public Class ClsCheck

    ''' <summary>
    ''' Late-bound connection object with no declared type. Open assigns an OdbcDbIf2 or OdbcDbIf
    ''' instance to it, and every query helper below calls its ExecuteSql, ExecuteSql2, ExecuteSql5
    ''' or GetSchema members, so it is Nothing until Open runs.
    ''' </summary>
    Public dbj                      '（必須）データベース接続用オブジェクト
    ''' <summary>
    ''' Read by Open to choose which connection class to create and by Close to decide whether to
    ''' dispose it. It must hold the same value at both calls so the object is released the way it
    ''' was created.
    ''' </summary>
    Public gBack As Boolean = False '（必須）データベースバックアップフラグ

    ''' <summary>
    ''' Index of the last filled column of CHERRW. The check functions increment it before each
    ''' ReDim, so it must be -1 (set by ERRW削 or ERRW削2) for the first record to land in column 0.
    ''' Starting from the default 0 leaves column 0 empty, and ERR作 then returns False at its
    ''' CHERRW(0, 0) test without writing anything.
    ''' </summary>
    Public OUTCNT As Integer = 0          '出力件数

    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
    '　クラス変数　（150〜199）　※必要に応じて行を追加
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/

    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0                    '（必須）ログインユーザー都道府県番号
    ''' <summary>
    ''' Insurer number compared with 保険者番号 by the check queries when g選択 is 0.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0                       '（必須）ログインユーザー保険者番号

    ''' <summary>
    ''' Year date that filters ERRMAST in ERR作 and filters rows in SELSET and the check queries. The
    ''' check queries and SELSET concatenate it as a date string, while ERR作 formats it as
    ''' yyyy/MM/dd.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date = Nothing      '（必須）表示年度
    Public gﾈﾝｹﾞﾂ As Date = Nothing    '（必須）集計用日付
    Public gdiv As Integer = 0          '（必須）集計処理の種類

    Private gchkkey As String = "" '　保険者コードキー
    Private ConFlg As Boolean = False   'TrueならCloseのときDisconnectする
    ''' <summary>
    ''' In-memory copy of the ERRMAST rows for gﾈﾝﾄﾞ, with columns 年度, errcd, level, 対象項目 and
    ''' ﾁｪｯｸ内容. ERR作 adds the columns and fills it once, then looks up each error code in it by
    ''' errcd.
    ''' </summary>
    Private errmast As New DataTable("errmast")  'エラーマスタ

    ''' <summary>
    ''' Set by whichever ERR作 overload runs first, before ERRMAST is read, so columns are added to
    ''' errmast only once. Later calls reuse the cached rows even if gﾈﾝﾄﾞ has changed since.
    ''' </summary>
    Private INIT_FLG As Boolean = False '帳票作成機能初回呼出でtrue

    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
    '　分割処理用（150〜199）　※必要に応じて行を追加
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/


    '---------------------エラー出力用項目-----------------------------
    'ここでDimした変数は、ClsERR.CHK_Main()に渡される（CHKが呼ばれた後にCHK_Mainが呼ばれる）
    Public CHERRW(,) As String 'エラー結果
    '----------------------------------------------------------------------
    '---マスタ項目
    Public 保険者マスタ(,) As String '保険者マスタ

    ''' <summary>
    ''' Reset to 0 at the start of FPD_OUT.
    ''' </summary>
    Public JISCNT As Integer = 0

    ''' <summary>
    ''' Field descriptor table filled by WORK_SET: row 0 describes CHERRW and row 1 the insurer
    ''' master, with columns 0-4 holding the name, field list, type codes, counts and lengths as
    ''' comma-separated strings.
    ''' </summary>
    Private FDWFLD(20, 5)

    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_
    '　ユーティリティ(MAX2500行まで）
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
    '2019/03/05 ユーティリティ追加↓
    Public Function HIdukeWA(ByVal pDate As String _
                             , ByVal KAZU As String _
                             , ByVal pYM As String) As String
        'Y年M月D日前後の日付を取得
        'pDate： 処理対象日付
        'KAZU：前後年月日 －は前、＋は後
        'pYMD Y=年単位、M=月単位　D=日単位　
        Dim wkDATE As String = pDate
        ' Shifts a date by KAZU years, months or days depending on pYM and returns it as
        ' yyyy/MM/dd. An 8-digit input such as 20230401 is first rewritten as 2023/04/01 so
        ' DateTime.Parse reads it; ("20230401", "1", "Y") gives "2024/04/01". KAZU is a String
        ' converted implicitly by AddYears and AddMonths under Option Strict Off. A pYM other than
        ' Y, M or D leaves the date unchanged but reformatted, and parse failures are rethrown
        ' with the prefix HizukeWa.
        Try
            '処理対象日付がブランクの場合は処理しない
            If pDate = "" Then
                ' A blank date is returned as is, with no parse attempted.
                HIdukeWA = wkDATE
                Exit Function
            End If
            '日付をYYYY/MM/DD形式に変換
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            '前後の日付を計算
            Dim DT As DateTime = DateTime.Parse(pDate)
            If pYM = "Y" Then
                DT = DT.AddYears(KAZU)
            End If
            If pYM = "M" Then
                DT = DT.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                DT = DT.AddDays(CInt(KAZU))
            End If
            wkDATE = DT.ToString("yyyy/MM/dd")
            HIdukeWA = wkDATE
        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns an era label made of two spaces, the era name, a space and a two-digit era year. It
    ''' returns an empty string when pDate is DBNull or no GENGO row covers the date. pDate must
    ''' parse as a date; it is reduced to yyyyMMdd so it can be compared as text with SDATE and
    ''' EDATE, which order correctly as eight-digit strings.
    ''' </summary>
    Public Function GetWareki(ByVal pDate As Object) As String
        '和暦年月取得
        Dim JJ As String = ""    '和暦年
        Dim GG As String = ""
        Dim wkSTR As String = ""

        If IsDBNull(pDate) Then
            Return ""
        End If

        Dim YMD As String
        'pDateはyyyy/MM/dd形式
        YMD = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim reader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" & YMD & "' AND EDATE >= '" & YMD & "';"
        Try

            reader = dbj.ExecuteSql2(strSQL)

            If reader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                reader.Read()
                GG = reader("GENGO")
                JJ = reader("SDATE")
                JJ = JJ.Substring(0, 4)
                ' The era's starting calendar year counts as year 1: with an SDATE of 20190501 and
                ' a date of 2023/06/10, 2023 - 2019 + 1 = 5, formatted as "05". Only the first
                ' matching GENGO row is read.
                JJ = (Int32.Parse(YMD.Substring(0, 4)) - Int32.Parse(JJ) + 1).ToString("00")
                wkSTR = "  " & GG & " " & JJ
            End If
            reader.Dispose()
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If reader IsNot Nothing Then reader.Dispose()
        End Try

        Return wkSTR

    End Function

    ''' <summary>
    ''' Same era lookup as GetWareki with the month appended. pDate is not checked for DBNull, and
    ''' its year and month are cut straight from positions 0-3 and 5-6, so it must literally be in
    ''' yyyy/MM/dd form; 2023/06/10 gives the era year followed by 06.
    ''' </summary>
    Public Function GetWarekiYM(ByVal pDate As String) As String
        '和暦年月取得
        Dim JJ As String = ""    '和暦年
        Dim GG As String = ""
        Dim wkSTR As String = ""

        Dim YMD As String
        'pDateはyyyy/MM/dd形式
        YMD = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim reader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" & YMD & "' AND EDATE >= '" & YMD & "';"
        Try

            reader = dbj.ExecuteSql2(strSQL)

            If reader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                reader.Read()
                GG = reader("GENGO")
                JJ = reader("SDATE")
                JJ = JJ.Substring(0, 4)
                JJ = (Int32.Parse(pDate.Substring(0, 4)) - Int32.Parse(JJ) + 1).ToString("00")
                wkSTR = "  " & GG & " " & JJ & pDate.Substring(5, 2)
            End If

        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            If reader IsNot Nothing Then reader.Dispose()
        End Try

        Return wkSTR

    End Function

    ''' <summary>
    ''' Builds an era date from a pattern: FMT is uppercased, then JJ is replaced by the two-digit
    ''' era year, MM by the month and DD by the day. For 2023/06/10 with an era starting in 2019,
    ''' "jj.mm.dd" becomes "05.06.10". The year is read from the first four characters of pDate, so
    ''' pDate must start with a four-digit year. An empty string is returned when no GENGO row
    ''' covers the date.
    ''' </summary>
    Public Function GetWareki2(ByVal pDate As String, ByVal FMT As String) As String
        '和暦年月取得
        Dim JJ As String = ""    '和暦年
        Dim GG As String = ""
        Dim wkSTR As String = ""

        Dim YMD As String = ""
        Dim TRN As String = ""
        'pDateはyyyy/MM/dd形式
        YMD = DateTime.Parse(pDate).ToString("yyyyMMdd")
        TRN = FMT.ToUpper

        Dim reader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" & YMD & "' AND EDATE >= '" & YMD & "';"
        Try

            reader = dbj.ExecuteSql2(strSQL)

            If reader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                reader.Read()
                GG = reader("GENGO")
                JJ = reader("SDATE")
                JJ = JJ.Substring(0, 4)
                ' JJ is a String, so the difference is stored as text and turned back into a
                ' number by Val for the two-digit format below.
                JJ = Int32.Parse(pDate.Substring(0, 4)) - Int32.Parse(JJ) + 1
                wkSTR = TRN
                wkSTR = wkSTR.Replace("gg", GG)
                wkSTR = wkSTR.Replace("JJ", Val(JJ).ToString("00"))
                wkSTR = wkSTR.Replace("MM", YMD.Substring(4, 2))
                wkSTR = wkSTR.Replace("DD", YMD.Substring(6, 2))
            End If

        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            If reader IsNot Nothing Then reader.Dispose()
        End Try

        Return wkSTR

    End Function


    '名前に対応する配列を取得
    Private Function OBJ_SET(ByVal CNAME As String) As Object
        ' Returns the array currently held by the named field, CHERRW or 保険者マスタ. Any other name
        ' yields a fresh plain Object rather than Nothing.
        OBJ_SET = New Object
        Select Case CNAME
            Case "CHERRW"
                OBJ_SET = CHERRW
            Case "保険者マスタ"
                OBJ_SET = 保険者マスタ
        End Select
    End Function

    ''' <summary>
    ''' Returns the first row's value of one column or expression as a string. When pItem contains
    ''' +, -, "* " or "/ " (the last two need a trailing space), it is treated as a numeric
    ''' expression and aliased as item, so "A + B" becomes "SELECT A + B As item FROM ...".
    ''' Otherwise the column's type is found through dbj.GetSchema: char, date and time types count
    ''' as text, any other found type as numeric, and a column missing from the schema as text. With
    ''' no rows, a numeric item gives "0" and a text item "", and GetValue applies the same defaults
    ''' to NULL.
    ''' </summary>
    Public Function Refer(ByVal pTable As String _
                          , ByVal pItem As String _
                          , Optional ByVal pCond As String = "") As String
        'データベース参照
        'IN:
        '   pTable:テーブル名
        '   pItem:項目名
        '   pCond:条件　（名コードが"NO"以外の場合に使用）
        'OUT: 取得値（文字型）
        Dim strName As String = ""
        Dim strValu As String = ""
        Dim iField As Integer = 0
        Dim intRCnt As Integer
        Dim strSQL As String = ""
        Dim myReader As OdbcDataReader = Nothing

        Dim DTB As New DataTable

        '--- 2019/03/25 型情報取得を追加(START)
        Dim strtype As String
        Dim bField As Boolean = False
        Dim bNUM As Boolean = False
        If pItem.IndexOf("+") >= 0 Or
        pItem.IndexOf("-") >= 0 Or
        pItem.IndexOf("* ") >= 0 Or
        pItem.IndexOf("/ ") >= 0 Then
            bField = True
            bNUM = True
            '項目名の文字列中に「+」「-」「* 」「/ 」記載されている場合は数値項目として扱う
            pItem = pItem & " As item"
        End If
        '--- 2019/03/25 型情報取得を追加(END)
        strSQL = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL = strSQL & ";"

        Try
            If Not bField Then
                ' Schema rows are scanned for the COLUMN_NAME equal to the lowercased item. The
                ' first match sets bNUM and ends the loop, so an unmatched name leaves bNUM False.
                DTB = dbj.GetSchema(pTable.ToLower)
                For i As Integer = 0 To DTB.Rows.Count - 1
                    If DTB.Rows(i).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        strtype = DTB.Rows(i).Item("TYPE_NAME")
                        'Char型の場合は文字型（bNum=False)
                        If strtype.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                        strtype.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                        strtype.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                        strtype.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                        strtype.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            bNUM = False
                        Else
                            bNUM = True
                        End If
                        Exit For
                    End If
                Next

            End If

            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                myReader.Read()
                ' Expressions are read back through their alias item, plain columns by their own
                ' name, because GetValue looks the field up by name.
                If bField Then
                    strValu = GetValue(myReader, "item", bNUM)
                Else
                    strValu = GetValue(myReader, pItem, bNUM)
                End If

            Else

                If bNUM = True Then
                    strValu = "0"
                Else
                    strValu = ""
                End If


            End If
            myReader.Dispose()

        Catch ex As Exception
            ' Only the name Refer goes into the new message; the original message stays on the
            ' inner exception.
            Throw New Exception("Refer", ex)
        End Try

        Refer = strValu
    End Function

    ''' <summary>
    ''' Numeric variant of Refer that returns the first column of the first row as a Decimal, or 0
    ''' when the query returns no rows. Expressions with arithmetic operators are aliased as item as
    ''' in Refer, but no schema lookup is made because the value is always converted with CDec. A
    ''' NULL in the first row reaches CDec, which cannot convert DBNull, so an exception is raised
    ''' and rethrown with the prefix Refer2.
    ''' </summary>
    Public Function Refer2(ByVal pTable As String _
                          , ByVal pItem As String _
                          , Optional ByVal pCond As String = "") As Decimal
        'データベース参照
        'IN:
        '   pTable:テーブル名
        '   pItem:項目名
        '   pCond:条件　（名コードが"NO"以外の場合に使用）
        'OUT: 取得値（数値型）
        Dim strName As String = ""
        Dim strValu As Decimal = 0
        Dim iField As Integer = 0
        Dim intRCnt As Integer
        Dim strSQL As String = ""
        Dim myReader As OdbcDataReader = Nothing

        Dim DTB As New DataTable

        If pItem.IndexOf("+") >= 0 Or
        pItem.IndexOf("-") >= 0 Or
        pItem.IndexOf("* ") >= 0 Or
        pItem.IndexOf("/ ") >= 0 Then
            '項目名の文字列中に「+」「-」「* 」「/ 」記載されている場合は数値項目として扱う
            pItem = pItem & " As item"
        End If
        strSQL = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL = strSQL & ";"

        Try

            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                myReader.Read()
                strValu = CDec(myReader(0))
            End If
            myReader.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try

        Refer2 = strValu
    End Function

    ''' <summary>
    ''' Reads one named field from a reader already positioned on a row. GetOrdinal raises an
    ''' exception when the name is not in the result, so callers must pass the name or alias
    ''' actually selected. NULL becomes "0" for numeric fields and "" for text; other values use
    ''' their ToString form.
    ''' </summary>
    Public Function GetValue(ByVal myReader As OdbcDataReader _
                             , ByVal strName As String _
                             , ByVal pNum As Boolean) As String
        'フィールド値を取得
        'IN: myReader   読込済みのデータリーダー
        '    strName    項目名
        'BUF: iField    項目位置
        'OUT: GetValue  フィールド値
        Dim strValue As String = ""
        Dim iField As Integer = 0

        iField = myReader.GetOrdinal(strName)
        '--- 2019/03/25 ヌル値の判定を追加(START)
        If myReader.IsDBNull(iField) Then
            If pNum Then
                strValue = "0"
            Else
                strValue = ""
            End If
        Else
            strValue = myReader.GetValue(iField).ToString()
        End If
        '--- 2019/03/25 ヌル値の判定を追加(END)

        GetValue = strValue
    End Function

    ''' <summary>
    ''' Removes trailing commas by scanning back from the end until a non-comma appears; "A,B,,"
    ''' stops at B, keeps the first three characters and yields "A,B". The scan never goes past the
    ''' first character, so a string made only of commas keeps one comma, and an empty string
    ''' returns empty.
    ''' </summary>
    Private Function CNM_CUT(ByVal inSTR As String) As String
        Dim int As Integer = 0
        Dim intTo As Integer = inSTR.Length

        int = inSTR.Length
        While int >= 1
            intTo = int
            Select Case Mid(inSTR, int, 1)
                Case ","
                Case Else
                    Exit While
            End Select
            int -= 1
        End While

        CNM_CUT = Mid(inSTR, 1, intTo)

    End Function

    ''' <summary>
    ''' Checks whether pTable has a row whose pItem equals pData, optionally ANDed with pCond. pKbn
    ''' 1 returns True when a row exists; any other pKbn inverts this and returns True when none
    ''' exists. This string overload quotes pData and doubles embedded single quotes, so a'b is sent
    ''' as 'a''b'.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer _
, ByVal pData As String _
, ByVal pTable As String _
, ByVal pItem As String _
, Optional ByVal pCond As String = "") As Boolean
        'データの存在チェック
        'IN:pKbn：取得区分（1:あればtrue 0:なければtrue) 
        '   pData:文字型文字列
        '   pTable:テーブル名
        '   pItem:項目名
        '   pCond:条件式（Optional）
        'OUT: True/False
        Exist = False
        Dim myReader As OdbcDataReader = Nothing
        Dim cmd As OdbcCommand
        Dim strSQL As String = ""

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= '" & Replace(pData, "'", "''") & "'"

        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL = strSQL & ";"

        Try

            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                myReader.Read()
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If

            End If
        Catch ex As Exception
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Integer overload of Exist: pData goes into the SQL unquoted, so pItem must be a numeric
    ''' column. pKbn has the same meaning as in the string overload.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer _
    , ByVal pData As Long _
    , ByVal pTable As String _
    , ByVal pItem As String _
    , Optional ByVal pCond As String = "") As Boolean
        'データの存在チェック
        'IN:pKbn：取得区分（1:あればtrue 0:なければtrue) 
        '   pData:整数型文字列
        '   pTable:テーブル名
        '   pItem:項目名
        '   pCond:条件式（Optional）
        'OUT: True/False
        Exist = False
        Dim myReader As OdbcDataReader = Nothing
        Dim cmd As OdbcCommand
        Dim strSQL As String = ""

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData

        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL = strSQL & ";"

        Try

            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                myReader.Read()
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If

            End If
        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Decimal overload of Exist: pData is added unquoted through implicit string concatenation.
    ''' The pKbn rules match the other overloads.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer _
, ByVal pData As Decimal _
, ByVal pTable As String _
, ByVal pItem As String _
, Optional ByVal pCond As String = "") As Boolean
        'データの存在チェック
        'IN:pKbn：取得区分（1:あればtrue 0:なければtrue) 
        '   pData:Dec型文字列
        '   pTable:テーブル名
        '   pItem:項目名
        '   pCond:条件式（Optional）
        'OUT: True/False
        Exist = False
        Dim myReader As OdbcDataReader = Nothing
        Dim cmd As OdbcCommand
        Dim strSQL As String = ""

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData

        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL = strSQL & ";"

        Try

            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                myReader.Read()
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If

            End If
        Catch ex As Exception
            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function

    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
    '　個別マスタ処理（200〜399）　※必要に応じて行を追加
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/

    Public Function 選択解除() As Boolean
        '選択中の自治体を非表示に戻す
        Dim strSQL As String = ""
        選択解除 = False
        ' Sets SEL to 0 on every insurer master row, so no insurer stays selected. Returns True
        ' only when the result of ExecuteSql5, converted to Long, is above zero, and False
        ' otherwise without raising.
        Try

            'マスタ更新　選択解除
            strSQL = ""
            strSQL += "UPDATE 保険者マスタ"
            strSQL += " SET SEL = 0"
            If CLng(dbj.ExecuteSql5(strSQL)) > 0 Then
                選択解除 = True
            End If

        Catch ex As Exception
            Throw New Exception("選択解除エラー " & ex.Message, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Reloads the insurer master into 保険者マスタ, discarding earlier contents through ReDim. Each row
    ''' goes into the column numbered by its HCD, so HCD must lie in 0-1000 or the index raises an
    ''' exception, and rows sharing an HCD overwrite each other, the last one read winning. Codes
    ''' are zero-padded for comparison with padded text: TCD 7 becomes "07" and HCD 12 becomes
    ''' "012". Slots 2, 3, 5 and 12-14 start at 0 and slots 8-10 at empty, while 15 and 16 stay
    ''' Nothing when OLDHCD or NEWHCD is NULL. An empty table still returns True.
    ''' </summary>
    Public Function 保険者マスタ_READ() As Boolean
        ReDim 保険者マスタ(20, 1000)
        Dim strSQL As String = ""
        Dim myReader As OdbcDataReader = Nothing

        Dim ij As Integer = 0

        Dim myNum As Integer = 0

        保険者マスタ_READ = False

        Try
            'マスタ読込
            strSQL = "SELECT * FROM 保険者マスタ"

            myReader = dbj.ExecuteSql2(strSQL)

            If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows

                Do Until myReader.Read = False

                    myNum = myReader("HCD")
                    '右詰め"00"　※"00"と対比する為
                    保険者マスタ(0, myNum) = Decimal.Parse(myReader("TCD")).ToString("00")
                    保険者マスタ(1, myNum) = Decimal.Parse(myReader("HCD")).ToString("000")
                    保険者マスタ(2, myNum) = 0
                    保険者マスタ(3, myNum) = 0
                    保険者マスタ(4, myNum) = myReader("DIV")
                    保険者マスタ(5, myNum) = 0
                    保険者マスタ(6, myNum) = myReader("TNM")
                    保険者マスタ(7, myNum) = myReader("HNM")
                    保険者マスタ(8, myNum) = ""
                    保険者マスタ(9, myNum) = ""
                    保険者マスタ(10, myNum) = ""
                    保険者マスタ(11, myNum) = myReader("SEL")
                    保険者マスタ(12, myNum) = 0
                    保険者マスタ(13, myNum) = 0
                    保険者マスタ(14, myNum) = 0
                    '2022/05改正　2022/11/17
                    If Not IsDBNull(myReader("OLDHCD")) Then
                        保険者マスタ(15, myNum) = myReader("OLDHCD")
                    End If
                    If Not IsDBNull(myReader("NEWHCD")) Then
                        保険者マスタ(16, myNum) = myReader("NEWHCD")
                    End If

                Loop
            End If

            保険者マスタ_READ = True
        Catch ex As Exception
            Throw New Exception("保険者マスタ取得エラー " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns True with no other effect.
    ''' </summary>
    Public Function ERRCD削() As Boolean

        Return True
    End Function

    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
    '　データベース処理（400〜599）　※必要に応じて行を追加
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/

    Public Function Open() As Boolean
        'データベースをオープン

        If gBack Then
            ' gBack picks the class: OdbcDbIf2 when set, OdbcDbIf otherwise. Each call replaces
            ' the reference in dbj, and Close acts only on the object it currently holds.
            dbj = New OdbcDbIf2  '変更
        Else
            dbj = New OdbcDbIf  '変更
        End If

        Open = False

        Try

            '2019/3/26 新ODBCクラス仕様
            dbj.Connect()
            ConFlg = True   'Close時にDisconnect

            Open = True

        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as Open but connects to the data source name given in pDsn.
    ''' </summary>
    Public Function Open(ByVal pDsn As String) As Boolean
        'データベースをオープン

        If gBack Then
            dbj = New OdbcDbIf2  '変更
        Else
            dbj = New OdbcDbIf  '変更
        End If

        Open = False

        Try

            dbj.Connect(pDsn)

            ConFlg = True   'Close時にDisconnect
            Open = True

        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Disconnects dbj and disposes it only when gBack is False. dbj is not cleared afterwards and
    ''' still holds the closed object. Calling Close before Open fails on the Nothing reference and
    ''' is rethrown with the prefix Close.
    ''' </summary>
    Public Function Close() As Boolean
        'データベースをクローズ
        Close = False

        Try

            'データベース切断
            dbj.Disconnect()

            '破棄（添付ファイルでは実行されていない）
            If gBack = False Then
                dbj.Dispose()
            End If

            ConFlg = False

            Close = True

        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Empties the CHERR table and resets the in-memory results. OUTCNT goes to -1 so the next
    ''' check writes column 0, and CHERRW is set to Nothing so the first ReDim Preserve creates it
    ''' fresh.
    ''' </summary>
    Public Function ERRW削() As Boolean
        'エラーワークテーブルのレコード削除
        ERRW削 = False
        Dim strSQL As String = ""
        Try

            strSQL = "Delete From CHERR "

            dbj.ExecuteSql(strSQL)

            OUTCNT = -1
            CHERRW = Nothing

            ERRW削 = True

        Catch ex As Exception
            Throw New Exception("ERRW削 " & ex.Message, ex)

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Same in-memory reset as ERRW削, leaving rows already written to CHERR in place.
    ''' </summary>
    Public Function ERRW削2() As Boolean
        'メモリに保持しているエラーリストクリア
        ERRW削2 = False
        Try

            OUTCNT = -1
            CHERRW = Nothing

            ERRW削2 = True

        Catch ex As Exception
            Throw New Exception("ERRW削2 " & ex.Message, ex)

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Writes the collected check results to CHERR. On the first call of either overload it builds
    ''' errmast from the ERRMAST rows for gﾈﾝﾄﾞ; it then returns False when CHERRW is Nothing or
    ''' column 0 is empty. For each column ij and each slot ie from 1 to 80 with a non-blank code in
    ''' row 4+ie, it looks the code up in errmast and inserts one CHERR row, so grid slots 81-84 are
    ''' not visited. In this overload KBN and LEVEL both receive row 3 of the column, 様式 receives
    ''' the level from errmast, and year, prefecture and insurer come from rows 0-2.
    ''' </summary>
    Public Function ERR作(ByVal ERMST As DataTable) As Boolean
        'エラーマスタの内容をWORKテーブルにコピー
        'IN: ERMST      パラメータ
        '    ERMST.NO   表示順
        '    ERMST.KBN  処理区分（1-4)
        '    ERMST.LVL  エラーレベル（1:Ｅラ　2:Ｗラ　3:チェックのみ)
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        ERR作 = False
        Try
            ' INIT_FLG is raised before ERRMAST is read, so if that read fails the load is not
            ' repeated on the next call. errmast keeps whatever columns and rows were added by
            ' then.
            If INIT_FLG = False Then
                INIT_FLG = True
                '事前処理
                'ERRMASTうち、年度とエラーコードと対象項目とレベルをメモリ保持
                'エラーマスタ新規作成
                errmast.Columns.Add("年度", GetType(Date))
                errmast.Columns.Add("errcd", GetType(String))
                errmast.Columns.Add("level", GetType(Integer))
                errmast.Columns.Add("対象項目", GetType(String))
                errmast.Columns.Add("ﾁｪｯｸ内容", GetType(String))

                strSQL = ""
                strSQL += "SELECT * FROM ERRMAST"
                strSQL += " WHERE 年度 = '" & gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") & "'"

                myReader = dbj.ExecuteSql2(strSQL)
                If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                    Dim row As DataRow
                    Do Until myReader.Read = False
                        row = errmast.NewRow
                        row.Item("年度") = myReader.Item("年度")
                        row.Item("errcd") = myReader.Item("errcd")
                        row.Item("level") = myReader.Item("level")
                        row.Item("対象項目") = myReader.Item("対象項目")
                        row.Item("ﾁｪｯｸ内容") = myReader.Item("ﾁｪｯｸ内容")
                        errmast.Rows.Add(row)
                    Loop
                End If
                errmast.AcceptChanges()
                myReader.Dispose()
                myReader = Nothing
            End If

            ' With no collected results, nothing is written and False is returned rather than an
            ' exception.
            If CHERRW Is Nothing Then
                Return False
            End If
            If CHERRW(0, 0) Is Nothing Then
                Return False
            End If

            Dim ij As Integer
            Dim ie As Integer
            Dim formid As String
            Dim wostr As String
            Dim RW As DataRow
            Dim RWS() As DataRow
            Dim ercmstkey As String
            Dim wo_年度 As String = ""
            Dim wo_errcd As String = ""
            Dim wo_level As String = ""
            Dim wo_対象項目 As String = ""
            Dim wo_ﾁｪｯｸ内容 As String = ""


            ' GetLength(1) is OUTCNT + 1 after the checks; three records leave OUTCNT at 2 and
            ' give columns 0-2.
            For ij = 0 To CHERRW.GetLength(1) - 1
                '以下の作成をerrcdが１つのたびに行う
                For ie = 1 To 80
                    If Not CHERRW(4 + ie, ij) Is Nothing Then
                        If CHERRW(4 + ie, ij) <> "" Then
                            'エラーマスタから該当レコードを抽出
                            '（該当レコードがあるときだけ)
                            RWS = errmast.Select("errcd='" & CHERRW(4 + ie, ij) & "'")  '当該年度のレコードを取り出し
                            ' The wo_ values are cleared for every code, so a code missing from
                            ' errmast never carries over the previous code's texts. When Select
                            ' finds several rows, only the first is used.
                            wo_年度 = ""
                            wo_errcd = ""
                            wo_level = ""
                            wo_対象項目 = ""
                            wo_ﾁｪｯｸ内容 = ""
                            If Not RWS Is Nothing Then

                                If RWS.Length > 0 Then
                                    wo_年度 = RWS(0)("年度")
                                    wo_errcd = RWS(0)("errcd")
                                    wo_level = RWS(0)("level")
                                    wo_対象項目 = RWS(0)("対象項目")
                                    wo_ﾁｪｯｸ内容 = RWS(0)("ﾁｪｯｸ内容")
                                End If

                            End If
                            'CHERRテーブルに書き出し
                            strSQL = ""
                            ' Each code produces its own INSERT. Text fields have single quotes
                            ' doubled, while TCD, HCD, KBN and the level go in unquoted and must
                            ' be numeric text.
                            strSQL += "INSERT INTO CHERR("
                            strSQL += "NENDO"
                            strSQL += ",TCD"
                            strSQL += ",HCD"
                            strSQL += ",KBN"
                            strSQL += ",LEVEL"
                            strSQL += ",様式"
                            strSQL += ",ERRCD"
                            strSQL += ",対象項目"
                            strSQL += ",ﾁｪｯｸ内容"
                            strSQL += ",左辺"
                            strSQL += ",右辺"
                            strSQL += ",正誤"
                            strSQL += ") VALUES ("
                            strSQL += "'" & CHERRW(0, ij) & "'"   'NENDO
                            strSQL += "," & CHERRW(1, ij)         'TCD
                            strSQL += "," & CHERRW(2, ij)         'HCD
                            strSQL += "," & CHERRW(3, ij)         'KBN
                            strSQL += "," & CHERRW(3, ij)         'LEVEL
                            strSQL += "," & wo_level         '様式
                            strSQL += ",'" & wo_errcd & "'"
                            strSQL += ",'" & Replace(wo_対象項目, "'", "''") & "'"
                            strSQL += ",'" & Replace(wo_ﾁｪｯｸ内容, "'", "''") & "'"
                            ' Left, right and verdict values sit 84 rows apart in step with the
                            ' slot: for ie = 3 the code is row 7, the left value row 91, the right
                            ' value row 175 and the verdict row 259.
                            strSQL += ",'" & Replace(CHERRW(88 + ie, ij), "'", "''") & "'" '左辺
                            strSQL += ",'" & Replace(CHERRW(172 + ie, ij), "'", "''") & "'" '右辺
                            strSQL += ",'" & Replace(CHERRW(256 + ie, ij), "'", "''") & "'" '正誤
                            strSQL += ")"

                            ' The INSERT also goes through ExecuteSql2, and its return value is
                            ' ignored.
                            dbj.ExecuteSql2(strSQL)
                        End If
                    End If

                Next

            Next
            ERR作 = True

            Return True

        Catch ex As Exception
            Throw New Exception("ERR作 " & ex.Message, ex)

        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Integer overload called by FPD_OUT. It uses the same load-once cache, empty checks and slot
    ''' loop as the DataTable overload, but LEVEL receives the errmast level and 様式 receives the
    ''' form label from row 4 as quoted text.
    ''' </summary>
    Public Function ERR作(ByVal 回数 As Integer) As Boolean
        'エラーマスタの内容をWORKテーブルにコピー
        'IN: 回数      パラメータ
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        ERR作 = False
        Try
            If INIT_FLG = False Then
                INIT_FLG = True
                '事前処理
                'ERRMASTうち、年度とエラーコードと対象項目とレベルをメモリ保持
                'エラーマスタ新規作成
                errmast.Columns.Add("年度", GetType(Date))
                errmast.Columns.Add("errcd", GetType(String))
                errmast.Columns.Add("level", GetType(Integer))
                errmast.Columns.Add("対象項目", GetType(String))
                errmast.Columns.Add("ﾁｪｯｸ内容", GetType(String))

                strSQL = ""
                strSQL += "SELECT * FROM ERRMAST"
                strSQL += " WHERE 年度 = '" & gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") & "'"

                myReader = dbj.ExecuteSql2(strSQL)
                If myReader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                    Dim row As DataRow
                    Do Until myReader.Read = False
                        row = errmast.NewRow
                        row.Item("年度") = myReader.Item("年度")
                        row.Item("errcd") = myReader.Item("errcd")
                        row.Item("level") = myReader.Item("level")
                        row.Item("対象項目") = myReader.Item("対象項目")
                        row.Item("ﾁｪｯｸ内容") = myReader.Item("ﾁｪｯｸ内容")
                        errmast.Rows.Add(row)
                    Loop
                End If
                errmast.AcceptChanges()
                myReader.Dispose()
                myReader = Nothing
            End If

            If CHERRW Is Nothing Then
                Return False
            End If
            If CHERRW(0, 0) Is Nothing Then
                Return False
            End If

            Dim ij As Integer
            Dim ie As Integer
            Dim formid As String
            Dim wostr As String
            Dim RW As DataRow
            Dim RWS() As DataRow
            Dim ercmstkey As String
            Dim wo_年度 As String = ""
            Dim wo_errcd As String = ""
            Dim wo_level As String = ""
            Dim wo_対象項目 As String = ""
            Dim wo_ﾁｪｯｸ内容 As String = ""


            For ij = 0 To CHERRW.GetLength(1) - 1
                '以下の作成をerrcdが１つのたびに行う
                For ie = 1 To 80
                    If Not CHERRW(4 + ie, ij) Is Nothing Then
                        If CHERRW(4 + ie, ij) <> "" Then
                            'エラーマスタから該当レコードを抽出
                            '（該当レコードがあるときだけ)
                            RWS = errmast.Select("errcd='" & CHERRW(4 + ie, ij) & "'")  '当該年度のレコードを取り出し
                            wo_年度 = ""
                            wo_errcd = ""
                            wo_level = ""
                            wo_対象項目 = ""
                            wo_ﾁｪｯｸ内容 = ""
                            If Not RWS Is Nothing Then

                                If RWS.Length > 0 Then
                                    wo_年度 = RWS(0)("年度")
                                    wo_errcd = RWS(0)("errcd")
                                    wo_level = RWS(0)("level")
                                    wo_対象項目 = RWS(0)("対象項目")
                                    wo_ﾁｪｯｸ内容 = RWS(0)("ﾁｪｯｸ内容")
                                End If

                            End If
                            'CHERRテーブルに書き出し
                            strSQL = ""
                            strSQL += "INSERT INTO CHERR("
                            strSQL += "NENDO"
                            strSQL += ",TCD"
                            strSQL += ",HCD"
                            strSQL += ",KBN"
                            strSQL += ",LEVEL"
                            strSQL += ",様式"
                            strSQL += ",ERRCD"
                            strSQL += ",対象項目"
                            strSQL += ",ﾁｪｯｸ内容"
                            strSQL += ",左辺"
                            strSQL += ",右辺"
                            strSQL += ",正誤"
                            strSQL += ") VALUES ("
                            strSQL += "'" & CHERRW(0, ij) & "'"   'NENDO
                            strSQL += "," & CHERRW(1, ij)         'TCD
                            strSQL += "," & CHERRW(2, ij)         'HCD
                            strSQL += "," & CHERRW(3, ij)         'KBN
                            strSQL += "," & wo_level         'LEVEL
                            strSQL += ",'" & CHERRW(4, ij) & "'" '様式
                            strSQL += ",'" & wo_errcd & "'"
                            strSQL += ",'" & Replace(wo_対象項目, "'", "''") & "'"
                            strSQL += ",'" & Replace(wo_ﾁｪｯｸ内容, "'", "''") & "'"
                            strSQL += ",'" & Replace(CHERRW(88 + ie, ij), "'", "''") & "'" '左辺
                            strSQL += ",'" & Replace(CHERRW(172 + ie, ij), "'", "''") & "'" '右辺
                            strSQL += ",'" & Replace(CHERRW(256 + ie, ij), "'", "''") & "'" '正誤
                            strSQL += ")"

                            dbj.ExecuteSql2(strSQL)
                        End If
                    End If

                Next

            Next
            ERR作 = True

            Return True

        Catch ex As Exception
            Throw New Exception("ERR作 " & ex.Message, ex)

        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Marks as selected exactly the insurers listed in 県集計保険者 for the current year and prefecture
    ''' with DIV 'S' and 集計SEL01 = 1. Every SEL is first reset to 0, then each listed TCD and HCD
    ''' pair gets SEL = 1 through its own UPDATE. The check functions read this flag when g選択 is 1.
    ''' </summary>
    Public Function SELSET() As Boolean
        'SELフラグを設定
        'IN:
        '   県のSELフラグ
        '   用途：一般用に使用
        'OUT:
        '   保険者マスタ.SEL

        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim reader As OdbcDataReader = Nothing

        SELSET = False
        Try
            '表示済みをクリア
            dbj.ExecuteSql("Update 保険者マスタ Set SEL=0;")

            'データアクセス（集計保険者を取得）
            strSQL = "Select"
            strSQL += " TCD"
            strSQL += ",HCD"
            strSQL += " From 県集計保険者"
            strSQL += " Where NENDO = '" & gﾈﾝﾄﾞ & "'"
            strSQL += "  And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            strSQL += "  And DIV = 'S'"
            strSQL += "  And 集計SEL01 = 1"
            strSQL += ";"

            reader = dbj.ExecuteSql2(strSQL)

            While reader.Read()
                '保険者マスタSEL項目更新
                strSQL = "Update 保険者マスタ"
                strSQL += " SET SEL = 1"
                ' TCD and HCD from the reader row go into the UPDATE unquoted, as numbers.
                strSQL &= " Where TCD = " & reader("TCD")
                strSQL &= "   And HCD = " & reader("HCD")
                strSQL += ";"
                dbj.ExecuteSql(strSQL)

            End While

            SELSET = True

        Catch ex As Exception
            Throw New Exception("SELSET " & ex.Message, ex)

        Finally
            If reader IsNot Nothing Then reader.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Fills the FDWFLD descriptors and, when FLG is "0" (the default), loads the insurer master;
    ''' any other FLG value skips the load. Returns True, and any exception from 保険者マスタ_READ
    ''' propagates unwrapped.
    ''' </summary>
    Public Function WORK_SET(Optional ByVal FLG As String = "0") As Boolean
        WORK_SET = True

        ' Each comma-separated list in row 0 has one entry per CHERRW row, in the same order. The
        ' 5 header fields plus 84 each of ERRCD, 左辺, 右辺 and 正誤 make 341 entries, the same as grid
        ' rows 0-340, so entry k of the type, count and length lists belongs to field k.
        FDWFLD(0, 0) = "CHERRW"
        '17(予備項目）＋１（エラーコード）　＋　80（項目）　＋80（項目）＋80（項目）　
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
        ' The year field has code D, TCD, HCD and KBN have N, and the form label and all 336
        ' result fields have X.
        FDWFLD(0, 2) = "D," _
                        & "N,N,N,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X,X,X,X,X,X,X," _
                        & "X,X,X,X"
        FDWFLD(0, 3) = "1,1,1,1,1," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84,84,84,84,84,84,84," _
                      & "84,84,84,84"

        ' Lengths: year 8, TCD 3, HCD 4, KBN 3, label 20, each error code 7 (such as ES07001),
        ' each left and right value 16, and each verdict 2.
        FDWFLD(0, 4) = "8,3,4,3,20," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7,7,7,7,7,7,7," _
                & "7,7,7,7," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16,16,16,16,16,16,16," _
                & "16,16,16,16," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2,2,2,2,2,2,2," _
                & "2,2,2,2"

        ' Row 1 describes 18 insurer master fields in the same five-part layout, with the field,
        ' type, count and length lists each 18 entries long.
        FDWFLD(1, 0) = "保険者マスタ"
        FDWFLD(1, 1) = "TCD,HCD,HCD8,PARENTCD,DIV,DIVX,TNM,HNM,ZIP,ADD1,ADD2,SEL,SEL2,ZKM,OLDKBN,OLDHCD,NEWHCD,KOUKBN" ''追加990610
        FDWFLD(1, 2) = "N,N,N,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N"
        FDWFLD(1, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(1, 4) = "3,4,9,4,2,2,8,20,8,30,30,2,2,2,2,4,4,2"

        If FLG = "0" Then
            'マスタ等読み込み
            保険者マスタ_READ()
        End If

    End Function
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
    '　帳票処理（600〜699）　※必要に応じて行を追加
    '_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/

    '帳票出力（フィルタリング処理等もここに)　

    Public Function FPD_OUT(ByVal g選択 As Integer) As Boolean
        ' Runs the form checks in a fixed order, each appending columns to CHERRW, then writes
        ' them with the integer ERR作 overload. g選択 0 checks only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1
        ' checks every insurer whose SEL is 1, and any other value matches no record. The Boolean
        ' results of the checks and of ERR作 are ignored, so True is returned unless one of them
        ' raises.
        Try
            JISCNT = 0
            産02CHK(g選択)
            産07CHK(g選択)
            '****エラーマスタ出力
            ERR作(g選択)

            Return True

        Catch ex As Exception
            Throw New Exception("FPD_OUT " & ex.Message, ex)

        Finally
        End Try


    End Function

    '２号様式チェック
    Public Function 産02CHK(ByVal g選択 As Integer) As Boolean


        ' Checks form 2: for each 様式2S row of the year and prefecture it appends one CHERRW column
        ' with KBN 1 and the label 様式第２. Slot 1 gets code ES02001, the S013 date as the left
        ' value, a blank right value, and a verdict of ○ when S013 is present or × when it is
        ' NULL.
        Dim reader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        'データアクセス
        strSQL = "SELECT "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.S013 As tb1_S013"

        strSQL += " FROM 様式2S As tb1 "
        ' g選択 is written into the SQL as a literal and the database evaluates both branches. With
        ' g選択 = 1 the condition reads (1=0 AND ...) OR (1=1 AND (select SEL ...)=1), leaving only
        ' insurers flagged by SELSET.
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " &
"AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" &
g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "


        産02CHK = False

        Try

            reader = dbj.ExecuteSql2(strSQL)

            ' With no rows for the filter, nothing is appended and OUTCNT is unchanged.
            If reader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                Dim DATECHK As Date
                Dim DATECHK1 As Date
                Dim DATECHK2 As Date
                Do Until reader.Read = False

                    DATECHK = reader("tb1_年度")
                    'データ件数のカウント（初期値０）
                    OUTCNT += 1
                    '出力元のデータ項目をバッファに保存
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' ReDim Preserve can only grow the last dimension, so the grid keeps 401 rows.
                    ' Each record adds one column at index OUTCNT and earlier columns are kept.
                    CHERRW(0, OUTCNT) = reader("tb1_年度")
                    CHERRW(1, OUTCNT) = reader("tb1_都道府県番号")  'TCD:コード（都道府県）
                    CHERRW(2, OUTCNT) = reader("tb1_保険者番号")
                    '計算用項目の初期化
                    CHERRW(3, OUTCNT) = 1  'KBN

                    CHERRW(4, OUTCNT) = "様式第２"
                    '↓ERRCDセット

                    CHERRW(5, OUTCNT) = "ES02001"
                    '＜未処理＞
                    CHERRW(89, OUTCNT) = If(IsDBNull(reader("tb1_S013")), "", DateTime.Parse(reader("tb1_S013")).ToString("yyyy/MM/dd"))

                    CHERRW(173, OUTCNT) = " "

                    CHERRW(257, OUTCNT) = If(IsDBNull(reader("tb1_S013")), "×", "○")

                Loop

            End If
            reader.Dispose()
            reader = Nothing


        Catch ex As Exception
            Throw New Exception("産02CHK " & ex.Message, ex)

        Finally
            If reader IsNot Nothing Then reader.Dispose()
        End Try
        産02CHK = True

    End Function
    '７号様式チェック
    Public Function 産07CHK(ByVal g選択 As Integer) As Boolean


        ' Checks form 7 the same way, with KBN 2 and the label 様式第７, filling four slots. ES07001
        ' and ES07002 test that S013 and S031 are present, ES07003 tests that S037 is 0, and
        ' ES07004 tests that S031 falls inside the April-to-March period of the record's 年度.
        Dim reader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        'データアクセス
        strSQL = "SELECT "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ", tb1.保険者番号 As tb1_保険者番号"
        strSQL += ", tb1.S013 As tb1_S013"
        strSQL += ", tb1.S031 As tb1_S031"
        strSQL += ", tb1.S037 As tb1_S037"

        strSQL += " FROM 様式7S As tb1 "
        strSQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " &
"AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" &
g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        産07CHK = False

        Try

            reader = dbj.ExecuteSql2(strSQL)

            If reader.HasRows Then   '23/3/22 排他制御 EOF→Hasrows
                Dim DATECHK As Date
                Dim DATECHK1 As Date
                Dim DATECHK2 As Date
                Do Until reader.Read = False

                    DATECHK = reader("tb1_年度")

                    Dim hd_date As Date = reader("tb1_年度")
                    ' The period runs from 1 April of 年度's calendar year to 31 March of the next.
                    ' For 年度 2023/04/01 it gives 2023/04/01 and, through HIdukeWA adding one year,
                    ' 2024/03/31.
                    Dim hd_date1 As Date = hd_date.ToString("yyyy") & "/04/01"
                    ' hd_date reaches HIdukeWA's String parameter by implicit conversion, and only
                    ' the year of the returned date is kept before /03/31 is appended.
                    Dim hd_date2 As Date = DateTime.Parse(HIdukeWA(hd_date, 1, "Y")).ToString("yyyy") & "/03/31"


                    'データ件数のカウント（初期値０）
                    OUTCNT += 1
                    '出力元のデータ項目をバッファに保存
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(0, OUTCNT) = reader("tb1_年度")
                    CHERRW(1, OUTCNT) = reader("tb1_都道府県番号")  'TCD:コード（都道府県）
                    CHERRW(2, OUTCNT) = reader("tb1_保険者番号")
                    '計算用項目の初期化
                    CHERRW(3, OUTCNT) = 2  'KBN

                    CHERRW(4, OUTCNT) = "様式第７"
                    '↓ERRCDセット

                    CHERRW(5, OUTCNT) = "ES07001"
                    '＜未処理＞
                    CHERRW(89, OUTCNT) = If(IsDBNull(reader("tb1_S013")), "", DateTime.Parse(reader("tb1_S013")).ToString("yyyy/MM/dd"))

                    CHERRW(173, OUTCNT) = " "
                    CHERRW(257, OUTCNT) = If(IsDBNull(reader("tb1_S013")), "×", "○")

                    CHERRW(6, OUTCNT) = "ES07002"
                    '＜未処理＞
                    CHERRW(90, OUTCNT) = If(IsDBNull(reader("tb1_S031")), "", DateTime.Parse(reader("tb1_S031")).ToString("yyyy/MM/dd"))

                    CHERRW(174, OUTCNT) = " "
                    CHERRW(258, OUTCNT) = If(IsDBNull(reader("tb1_S031")), "×", "○")

                    CHERRW(7, OUTCNT) = "ES07003"

                    ' The left value is S037 with thousands separators (1234 gives 1,234), and the
                    ' right value is 0 formatted the same way. The verdict is ○ only when S037
                    ' equals 0.
                    CHERRW(91, OUTCNT) = Val(reader("tb1_S037")).ToString("#,0")

                    CHERRW(175, OUTCNT) = Val(0).ToString("#,0")

                    CHERRW(259, OUTCNT) = If(reader("tb1_S037") = 0, "○", "×")

                    CHERRW(8, OUTCNT) = "ES07004"
                    '＜未処理＞
                    CHERRW(92, OUTCNT) = If(IsDBNull(reader("tb1_S031")), "", DateTime.Parse(reader("tb1_S031")).ToString("yyyy/MM/dd"))


                    CHERRW(176, OUTCNT) = " "

                    ' A NULL S031 gives ×; otherwise the inclusive range test applies. For 年度
                    ' 2023/04/01, a date of 2024/02/15 gives ○ and 2024/04/01 gives ×.
                    CHERRW(260, OUTCNT) = If(Not IsDBNull(reader("tb1_S031")), If(reader("tb1_S031") >= hd_date1 And reader("tb1_S031") <= hd_date2, "○", "×"), "×")

                Loop

            End If
            reader.Dispose()
            reader = Nothing


        Catch ex As Exception
            Throw New Exception("産07CHK " & ex.Message, ex)

        Finally
            If reader IsNot Nothing Then reader.Dispose()
        End Try
        産07CHK = True

    End Function

End Class
