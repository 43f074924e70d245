' Copies the entered rows in the shared 入力WK grid into three tables with UPDATE statements, one
' row at a time, in the grid's order. Each row carries a form code, a group code and a key: the
' year text and two numbers. A row is written only when its form code is "4F4", its group code
' equals one of the six group parameters, and a lookup on the same key returns 1. The group code
' picks the target table: gNO1 goes to 様式24HF04, gNO2, gNO4 and gNO5 go to 様式24HF042, and gNO3 and
' gNO6 go to 様式24HF043. gINDX picks which numbered column set is written in each table. Every
' value goes through 数値項目_201, so numbers land unquoted and other text lands as a quoted literal.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' gINDX becomes the two-digit suffix of every column name. gNO1 to gNO6 are compared with grid
    ''' row 24 to choose the table and the columns. The result is False only when 入力WK is Nothing;
    ''' otherwise it is True, or an exception is raised. Rows are only updated, never inserted, so a
    ''' key with no matching record changes nothing.
    ''' </summary>
    Public Function 基FD024F4入1(ByVal gINDX As Integer _
                                , ByVal gNO1 As Integer _
                                , ByVal gNO2 As Integer _
                                , ByVal gNO3 As Integer _
                                , ByVal gNO4 As Integer _
                                , ByVal gNO5 As Integer _
                                , ByVal gNO6 As Integer _
                                 ) As Boolean
        Dim WHERE As String = ""
        Dim SQL As String = ""
        ' BIK is the separator for the SET list. It is empty before the first assignment and ","
        ' after it, so each statement gets commas only between its assignments.
        Dim BIK As String = ""
        Dim RET As Integer
        基FD024F4入1 = False
        Try
            If 入力WK Is Nothing Then
                基FD024F4入1 = False
                Exit Function
            End If

            'データセットに追加部分
            For RR As Integer = 0 To 入力WK.GetLength(1) - 1
                ' The grid is read column by column along its second dimension, with the first
                ' index choosing the field. Reading stops at the first row whose cell 0 is Nothing
                ' or empty, so rows after a blank one are never written.
                If 入力WK(0, RR) Is Nothing Then Exit For
                If 入力WK(0, RR) = "" Then Exit For
                Dim KEY As String = 入力WK(21, RR)
                ' Cell 21 must hold at least eight characters in yyyyMMdd form; it becomes
                ' yyyy/MM/dd text for the WHERE clauses. A shorter value throws in Substring,
                ' which the Catch below wraps and rethrows, and rows already updated stay written.
                Dim 年度 As String = KEY.Substring(0, 4) & "/" & KEY.Substring(4, 2) & "/" & KEY.Substring(6, 2)

                ' VB's And and Or do not short-circuit, so ワーク参照2 is called for every non-blank
                ' row, even one whose form code is not "4F4". Its key uses the raw cell 21 through
                ' 数値項目_201, not the slashed year text used in the UPDATE.
                If 入力WK(25, RR) = "4F4" And
                   (入力WK(24, RR) = gNO1 Or 入力WK(24, RR) = gNO2 Or 入力WK(24, RR) = gNO3 Or 入力WK(24, RR) = gNO4 Or 入力WK(24, RR) = gNO5 Or 入力WK(24, RR) = gNO6) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_201(入力WK(21, RR)) & " AND TCD = " & 数値項目_201(入力WK(22, RR)) & " AND HCD = " & 数値項目_201(入力WK(23, RR)), 0) = 1 Then

                    ' Each of the three statements starts with an empty separator. A list left
                    ' with a leading comma from the previous statement would break the SQL.
                    BIK = ""
                    'データセットに追加部分
                    BIK = ""
                    ' The first statement covers the gNO1 group. It maps grid cells 1 through 14
                    ' to fourteen columns, and cell 1 is written as quoted text.
                    SQL = ""
                    SQL += "UPDATE 様式24HF04"
                    SQL += "   SET "

                    'H010 値
                    If 入力WK(24, RR) = gNO1 Then
                        ' Column names are the field code plus gINDX padded to two digits: gINDX 3
                        ' gives H01003, 12 gives H01012, and 100 or more gives three digits. This
                        ' field is always quoted as text; the others go through 数値項目_201.
                        SQL += BIK & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, RR), "'", "''") & "'"
                        BIK = ","
                    End If

                    'H091 配分組数
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H091" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(2, RR))
                        BIK = ","
                    End If

                    'H211 配分対象事業所数
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H211" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(3, RR))
                        BIK = ","
                    End If

                    'H092 交付組数
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H092" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(4, RR))
                        BIK = ","
                    End If

                    'H093 交付金額
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H093" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(5, RR))
                        BIK = ","
                    End If
                    'H094 年度初めに繰り越して使用する額
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H094" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(6, RR))
                        BIK = ","
                    End If

                    'H212 深度化実施事業所数
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H212" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(7, RR))
                        BIK = ","
                    End If
                    'H095 深度化推進の取組により実施した事業所数
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H095" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(8, RR))
                        BIK = ","
                    End If
                    'H096 支給額
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H096" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(9, RR))
                        BIK = ","
                    End If
                    'H097 保険者収入額
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H097" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(10, RR))
                        BIK = ","
                    End If
                    'H213 取組者数
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H213" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(11, RR))
                        BIK = ","
                    End If
                    'H098 総事業費
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H098" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(12, RR))
                        BIK = ","
                    End If
                    'H099 総事業費の根拠_見込み額
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H099" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(13, RR))
                        BIK = ","
                    End If
                    'H100 総事業費の根拠_把握額
                    If 入力WK(24, RR) = gNO1 Then
                        SQL += BIK & "H100" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(14, RR))
                        BIK = ","
                    End If

                    ' All three statements use the same WHERE clause, built from the slashed year
                    ' text (quoted with quotes doubled) and cells 22 and 23. A later grid row with
                    ' the same key and group therefore overwrites the values an earlier row wrote.
                    WHERE = " WHERE "
                    WHERE &= "年度 = '" & Replace(年度, "'", "''") & "'"
                    WHERE &= " AND 都道府県番号 = " & 数値項目_201(入力WK(22, RR))
                    WHERE &= " AND 保険者番号 = " & 数値項目_201(入力WK(23, RR))
                    ' The statement is always built but run only for gNO1 rows. For any other
                    ' group its SET list would be empty and the text would not be valid SQL.
                    SQL &= WHERE
                    If 入力WK(24, RR) = gNO1 Then RET = DBC.ExecuteSql5(SQL)

                    BIK = ""
                    SQL = ""
                    ' The second table takes three groups. gNO2 and gNO5 each write three columns
                    ' from cells 4, 8 and 12, and gNO4 writes thirteen columns from cells 2
                    ' through 14.
                    SQL += "UPDATE 様式24HF042"
                    SQL += "   SET "
                    'H112 当初見込額（a1）
                    If 入力WK(24, RR) = gNO2 Then
                        SQL += BIK & "H112" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(4, RR))
                        BIK = ","
                    End If
                    'H115 把握額（b2）
                    If 入力WK(24, RR) = gNO2 Then
                        SQL += BIK & "H115" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(8, RR))
                        BIK = ","
                    End If
                    'H118 内訳　その他（町、事業所数、総事業費等）
                    If 入力WK(24, RR) = gNO2 Then
                        SQL += BIK & "H118" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(12, RR))
                        BIK = ","
                    End If
                    'H131 支給事業所数
                    If 入力WK(24, RR) = gNO4 Then
                        ' The gNO4 columns share one SET list with those of gNO2 and gNO5. If two
                        ' of these parameters are equal, a matching row gets both sets of
                        ' assignments in one statement.
                        SQL += BIK & "H131" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(2, RR))
                        BIK = ","
                    End If
                    'H221 深度化事業所数
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H221" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(3, RR))
                        BIK = ","
                    End If
                    'H132 支給額_健診データの分析
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H132" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(4, RR))
                        BIK = ","
                    End If
                    'H133 支給額_せん妄高齢者に対する対応
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H133" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(5, RR))
                        BIK = ","
                    End If
                    'H134 支給額_薬剤重複・多剤投与に対する取り組み
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H134" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(6, RR))
                        BIK = ","
                    End If
                    'H222 支給額_重複・頻回受診等の対象者に対する適正受診指導
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H222" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(7, RR))
                        BIK = ","
                    End If
                    'H135 ジェネリック医薬品への変更差額通知
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H135" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(8, RR))
                        BIK = ","
                    End If
                    'H136 地域包括ケアの推進及び後発医薬品の使用促進
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H136" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(9, RR))
                        BIK = ","
                    End If
                    'H137 その他
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H137" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(10, RR))
                        BIK = ","
                    End If
                    'H223 インセンティブ対象
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H223" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(11, RR))
                        BIK = ","
                    End If
                    'H138 総事業費
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H138" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(12, RR))
                        BIK = ","
                    End If
                    'H139 把握額根拠_見込み額
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H139" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(13, RR))
                        BIK = ","
                    End If
                    'H140 把握額根拠_把握額
                    If 入力WK(24, RR) = gNO4 Then
                        SQL += BIK & "H140" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(14, RR))
                        BIK = ","
                    End If

                    'H152 当初見込額（a1）
                    If 入力WK(24, RR) = gNO5 Then
                        SQL += BIK & "H152" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(4, RR))
                        BIK = ","
                    End If
                    'H155 もともと受診している方の把握件数
                    If 入力WK(24, RR) = gNO5 Then
                        SQL += BIK & "H155" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(8, RR))
                        BIK = ","
                    End If
                    'H158 保健指導把握件数
                    If 入力WK(24, RR) = gNO5 Then
                        SQL += BIK & "H158" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(12, RR))
                        BIK = ","
                    End If

                    WHERE = " WHERE "
                    WHERE &= "年度 = '" & Replace(年度, "'", "''") & "'"
                    WHERE &= " AND 都道府県番号 = " & 数値項目_201(入力WK(22, RR))
                    WHERE &= " AND 保険者番号 = " & 数値項目_201(入力WK(23, RR))
                    ' The statement runs only for the three groups that fill its SET list. If gNO1
                    ' also equals one of them, the same row is written to 様式24HF04 as well,
                    ' because each table's statement is guarded separately.
                    SQL &= WHERE
                    If 入力WK(24, RR) = gNO2 Or 入力WK(24, RR) = gNO4 Or 入力WK(24, RR) = gNO5 Then RET = DBC.ExecuteSql5(SQL)

                    BIK = ""
                    SQL = ""
                    ' The third table takes gNO3 and gNO6, each writing cells 4, 8 and 12 to its
                    ' own three columns.
                    SQL += "UPDATE 様式24HF043"
                    SQL += "   SET "
                    'H172 把握額
                    If 入力WK(24, RR) = gNO3 Then
                        SQL += BIK & "H172" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(4, RR))
                        BIK = ","
                    End If
                    'H175 対象事業所数
                    If 入力WK(24, RR) = gNO3 Then
                        SQL += BIK & "H175" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(8, RR))
                        BIK = ","
                    End If
                    'H178 総事業費
                    If 入力WK(24, RR) = gNO3 Then
                        SQL += BIK & "H178" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(12, RR))
                        BIK = ","
                    End If
                    'H192 当初見込額（a1）
                    If 入力WK(24, RR) = gNO6 Then
                        SQL += BIK & "H192" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(4, RR))
                        BIK = ","
                    End If
                    'H195 把握額（b2）
                    If 入力WK(24, RR) = gNO6 Then
                        SQL += BIK & "H195" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(8, RR))
                        BIK = ","
                    End If
                    'H198 総事業費
                    If 入力WK(24, RR) = gNO6 Then
                        SQL += BIK & "H198" & Val(gINDX).ToString("00") & " = " & 数値項目_201(入力WK(12, RR))
                        BIK = ","
                    End If

                    WHERE = " WHERE "
                    WHERE &= "年度 = '" & Replace(年度, "'", "''") & "'"
                    WHERE &= " AND 都道府県番号 = " & 数値項目_201(入力WK(22, RR))
                    WHERE &= " AND 保険者番号 = " & 数値項目_201(入力WK(23, RR))
                    ' The statement runs only for gNO3 or gNO6 rows. If gNO3 equals gNO6, both
                    ' sets of assignments go into one statement.
                    SQL &= WHERE
                    If 入力WK(24, RR) = gNO3 Or 入力WK(24, RR) = gNO6 Then RET = DBC.ExecuteSql5(SQL)

                End If
            Next

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception. This covers failures from the lookup, the substrings and the
            ' database calls alike.
            Throw New Exception("基FD024F4入1 " & ex.Message, ex)
        End Try
        基FD024F4入1 = True
        ' True is reached only after every row up to the first blank has been checked without an
        ' exception.
        Exit Function

    End Function

    ''' <summary>
    ''' Returns SQL text for a value: numbers as written, empty as 0, anything else as a quoted literal.
    ''' </summary>
    Private Shared Function 数値項目_201(ByVal 値 As String) As String
        ' The parsed value is used only as a test of the text. It is never written into the SQL.
        Dim 数 As Decimal
        ' Empty or null becomes 0, as Val reads an empty cell. Anything Decimal accepts under
        ' invariant culture with Float style passes unchanged: "12.5" and "1e3" go in unquoted,
        ' while "1,000" (no thousands style) and "abc" become '1,000' and 'abc', quotes doubled.
        If String.IsNullOrEmpty(値) Then Return "0"
        If Decimal.TryParse(値, NumberStyles.Float, CultureInfo.InvariantCulture, 数) Then
            ' The original text is returned, not a normalized number. "007" stays "007", and " 12
            ' " keeps its spaces, because Float style allows leading and trailing white space.
            Return 値
        End If
        ' Text that is not a number becomes a string literal, and embedded single quotes are
        ' doubled so the literal cannot end early.
        Return "'" & Replace(値, "'", "''") & "'"
    End Function
End Class
