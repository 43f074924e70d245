' Produces check-report rows for form 様式2-3附表(その4) by comparing, for each insurer, values in
' 様式23HF04 against the matching columns of 様式23HF042, marking each item ○ when the first is at
' least the second and × otherwise. Each of the three public functions builds its own SELECT over
' the same join and filter, reads the rows through dbj.ExecuteSql2, and appends one row per
' insurer to the shared two-dimensional array CHERRW, advancing the shared counter OUTCNT. The
' calls can run in any order because each appends after the current OUTCNT. The filter reads
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which must be set before any call.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Security.Cryptography


Partial Public Class ClsCheck

    ''' <summary>
    ''' Compares seven item pairs, H09101–H09104 and H09201–H09203 against H13101–H13104 and
    ''' H13201–H13203, for the insurers chosen by g選択. A value of 0 selects only the insurer
    ''' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 selects every insurer of the prefecture whose 保険者マスタ SEL is 1, and any other
    ''' value matches no row. A normal return is always True, because a failure is rethrown rather
    ''' than reported as False.
    ''' </summary>
    Public Function 基023F4CHK3(ByVal g選択 As Integer) As Boolean
        'V30.0 対象年度に因らないようXX年度
        Dim dbReader As OdbcDataReader = Nothing
        Dim SQL As String = ""

        '2.SQL作成
        SQL = "SELECT "
        ' Each column is aliased with its table prefix (tb1_ or tb2_) so the reader can fetch both
        ' tables' values by distinct names.
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ", tb1.H09802 As tb1_H09802"
        SQL = SQL & ", tb1.H09803 As tb1_H09803"
        SQL = SQL & ", tb1.H09804 As tb1_H09804"

        SQL = SQL & ", tb1.H09101 As tb1_H09101"
        SQL = SQL & ", tb1.H09102 As tb1_H09102"
        SQL = SQL & ", tb1.H09103 As tb1_H09103"
        SQL = SQL & ", tb1.H09104 As tb1_H09104"

        SQL = SQL & ", tb1.H09201 As tb1_H09201"
        SQL = SQL & ", tb1.H09202 As tb1_H09202"
        SQL = SQL & ", tb1.H09203 As tb1_H09203"

        SQL = SQL & ", tb2.H13801 As tb2_H13801"
        SQL = SQL & ", tb2.H13802 As tb2_H13802"
        SQL = SQL & ", tb2.H13803 As tb2_H13803"
        SQL = SQL & ", tb2.H13804 As tb2_H13804"

        SQL = SQL & ", tb2.H13101 As tb2_H13101"
        SQL = SQL & ", tb2.H13102 As tb2_H13102"
        SQL = SQL & ", tb2.H13103 As tb2_H13103"
        SQL = SQL & ", tb2.H13104 As tb2_H13104"

        SQL = SQL & ", tb2.H13201 As tb2_H13201"
        SQL = SQL & ", tb2.H13202 As tb2_H13202"
        SQL = SQL & ", tb2.H13203 As tb2_H13203"

        SQL = SQL & " FROM 様式23HF04 As tb1 "
        ' Because this is an INNER JOIN on year, prefecture and insurer number, an insurer present
        ' in only one of the two tables yields no report row.
        SQL = SQL & " INNER JOIN 様式23HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' The year is embedded as a quoted literal, while the prefecture and insurer numbers go in
        ' unquoted as numbers. g選択 is written as a literal into both sides of the OR, so the
        ' database evaluates, for example, "1=0" and "1=1" to pick the branch. When g選択 is 1 and
        ' an insurer has no 保険者マスタ row, the subquery yields NULL and that insurer is excluded.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F4CHK3 = False
        Try

            'SQL実行
            dbReader = dbj.ExecuteSql2(SQL)
            ' When the result is empty, nothing is appended and OUTCNT stays unchanged.
            If dbReader.HasRows Then
                ' Each row read adds one report row. OUTCNT is incremented first, then the second
                ' dimension of CHERRW is grown to OUTCNT with Preserve, which keeps earlier rows.
                ' Preserve only allows the last dimension to change, so the first bound must stay
                ' 400 on every call.
                Do While dbReader.Read = True
                    ' The year column must convert to Date; a value that cannot be converted
                    ' raises an exception, which the Catch wraps.
                    Dim 年度 As Date = dbReader("tb1_年度")
                    'エラー情報出力
                    OUTCNT = OUTCNT + 1    'エラーレポート出力行のインクリメント

                    '（注１）
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' The key slots use the dc indices so the row can be tied back to its insurer.
                    ' The pattern number "17" and the form name are the same in all three
                    ' functions here.
                    CHERRW(dc.年度, OUTCNT) = CStr(dbReader("tb1_年度"))                       '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = CStr(dbReader("tb1_都道府県番号"))               '都道府県
                    CHERRW(dc.保険者番号, OUTCNT) = CStr(dbReader("tb1_保険者番号"))                 '保険者

                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "17"                                                   '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その4)"  '帳票名称

                    ' Each item occupies four slots spaced 84 apart: the item ID at c, the tb1
                    ' value at c+84, the tb2 value at c+168 and the mark at c+252. For K1F4127,
                    ' c=31 gives 115, 199 and 283.
                    CHERRW(31, OUTCNT) = "K1F4127"                             '項目ID
                    ' Val turns the field into a Double, and "#,0" formats it with thousands
                    ' separators and no decimals; for example, 1234567 becomes "1,234,567" and
                    ' 12.6 becomes "13".
                    CHERRW(115, OUTCNT) = Val(dbReader("tb1_H09101")).ToString("#,0")        '実績（当該年度）
                    CHERRW(199, OUTCNT) = Val(dbReader("tb2_H13101")).ToString("#,0")        '実績（前年度）
                    ' The mark compares the raw reader values late-bound under Option Strict Off,
                    ' not the formatted strings. Equal values count as achieved and get ○.
                    CHERRW(283, OUTCNT) = If(dbReader("tb1_H09101") >= dbReader("tb2_H13101"), "○", "×")   '達否

                    CHERRW(33, OUTCNT) = "K1F4129"                             '項目ID
                    CHERRW(117, OUTCNT) = Val(dbReader("tb1_H09102")).ToString("#,0")        '実績（当該年度）
                    CHERRW(201, OUTCNT) = Val(dbReader("tb2_H13102")).ToString("#,0")        '実績（前年度）
                    CHERRW(285, OUTCNT) = If(dbReader("tb1_H09102") >= dbReader("tb2_H13102"), "○", "×")   '達否

                    CHERRW(35, OUTCNT) = "K1F4131"                             '項目ID
                    CHERRW(119, OUTCNT) = Val(dbReader("tb1_H09103")).ToString("#,0")        '実績（当該年度）
                    CHERRW(203, OUTCNT) = Val(dbReader("tb2_H13103")).ToString("#,0")        '実績（前年度）
                    CHERRW(287, OUTCNT) = If(dbReader("tb1_H09103") >= dbReader("tb2_H13103"), "○", "×")   '達否

                    CHERRW(37, OUTCNT) = "K1F4133"                             '項目ID
                    CHERRW(121, OUTCNT) = Val(dbReader("tb1_H09104")).ToString("#,0")        '実績（当該年度）
                    CHERRW(205, OUTCNT) = Val(dbReader("tb2_H13104")).ToString("#,0")        '実績（前年度）
                    CHERRW(289, OUTCNT) = If(dbReader("tb1_H09104") >= dbReader("tb2_H13104"), "○", "×")   '達否

                    CHERRW(45, OUTCNT) = "K1F4141"                             '項目ID
                    CHERRW(129, OUTCNT) = Val(dbReader("tb1_H09201")).ToString("#,0")        '実績（当該年度）
                    CHERRW(213, OUTCNT) = Val(dbReader("tb2_H13201")).ToString("#,0")        '実績（前年度）
                    CHERRW(297, OUTCNT) = If(dbReader("tb1_H09201") >= dbReader("tb2_H13201"), "○", "×")   '達否

                    CHERRW(49, OUTCNT) = "K1F4145"                             '項目ID
                    CHERRW(133, OUTCNT) = Val(dbReader("tb1_H09202")).ToString("#,0")        '実績（当該年度）
                    CHERRW(217, OUTCNT) = Val(dbReader("tb2_H13202")).ToString("#,0")        '実績（前年度）
                    CHERRW(301, OUTCNT) = If(dbReader("tb1_H09202") >= dbReader("tb2_H13202"), "○", "×")   '達否

                    CHERRW(53, OUTCNT) = "K1F4149"                             '項目ID
                    CHERRW(137, OUTCNT) = Val(dbReader("tb1_H09203")).ToString("#,0")        '実績（当該年度）
                    CHERRW(221, OUTCNT) = Val(dbReader("tb2_H13203")).ToString("#,0")        '実績（前年度）
                    CHERRW(305, OUTCNT) = If(dbReader("tb1_H09203") >= dbReader("tb2_H13203"), "○", "×")   '達否

                Loop
            End If
            ' Disposing here and clearing the reference keeps the Finally block from disposing the
            ' reader a second time. When an exception occurs, the Finally block does the disposal
            ' instead.
            dbReader.Dispose()
            dbReader = Nothing
        Catch ex As Exception
            ' The new message starts with the function name and keeps the original exception as
            ' InnerException, so callers can see which check failed.
            Throw New Exception("基023F4CHK3 " & ex.Message, ex)
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Dispose()
            End If

        End Try

        基023F4CHK3 = True

    End Function

    ''' <summary>
    ''' Uses the same query shape and filter as 基023F4CHK3 over the pairs H09204, H09401–H09404 and
    ''' H09501–H09504 against the H13 columns with the same suffix. Rows are appended after those
    ''' already in CHERRW, so reusing slot numbers such as 37, 45 and 49 does not overwrite another
    ''' function's output.
    ''' </summary>
    Public Function 基023F4CHK4(ByVal g選択 As Integer) As Boolean
        'V30.0 対象年度に因らないようXX年度
        Dim dbReader As OdbcDataReader = Nothing
        Dim SQL As String = ""

        '2.SQL作成
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ", tb1.H09204 As tb1_H09204"

        SQL = SQL & ", tb1.H09401 As tb1_H09401"
        SQL = SQL & ", tb1.H09402 As tb1_H09402"
        SQL = SQL & ", tb1.H09403 As tb1_H09403"
        SQL = SQL & ", tb1.H09404 As tb1_H09404"

        SQL = SQL & ", tb1.H09501 As tb1_H09501"
        SQL = SQL & ", tb1.H09502 As tb1_H09502"
        SQL = SQL & ", tb1.H09503 As tb1_H09503"
        SQL = SQL & ", tb1.H09504 As tb1_H09504"

        SQL = SQL & ", tb2.H13204 As tb2_H13204"

        SQL = SQL & ", tb2.H13401 As tb2_H13401"
        SQL = SQL & ", tb2.H13402 As tb2_H13402"
        SQL = SQL & ", tb2.H13403 As tb2_H13403"
        SQL = SQL & ", tb2.H13404 As tb2_H13404"

        SQL = SQL & ", tb2.H13501 As tb2_H13501"
        SQL = SQL & ", tb2.H13502 As tb2_H13502"
        SQL = SQL & ", tb2.H13503 As tb2_H13503"
        SQL = SQL & ", tb2.H13504 As tb2_H13504"

        SQL = SQL & " FROM 様式23HF04 As tb1 "
        SQL = SQL & " INNER JOIN 様式23HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' The g選択 rule is the same: 0 gives the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 gives the insurers
        ' flagged SEL = 1 in 保険者マスタ, and anything else selects nothing.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F4CHK4 = False
        Try

            'SQL実行
            dbReader = dbj.ExecuteSql2(SQL)
            If dbReader.HasRows Then
                ' As in 基023F4CHK3, OUTCNT is bumped and CHERRW grown before any slot of the new
                ' row is written; writing first would index past the end of the array.
                Do While dbReader.Read = True
                    Dim 年度 As Date = dbReader("tb1_年度")
                    'エラー情報出力
                    OUTCNT = OUTCNT + 1    'エラーレポート出力行のインクリメント

                    '（注１）
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = CStr(dbReader("tb1_年度"))                       '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = CStr(dbReader("tb1_都道府県番号"))               '都道府県
                    CHERRW(dc.保険者番号, OUTCNT) = CStr(dbReader("tb1_保険者番号"))                 '保険者

                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "17"                                                   '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その4)"  '帳票名称

                    ' Item slots here start at 7, so K1F4153 writes its values to 91 and 175 and
                    ' its mark to 259.
                    CHERRW(7, OUTCNT) = "K1F4153"                             '項目ID
                    CHERRW(91, OUTCNT) = Val(dbReader("tb1_H09204")).ToString("#,0")        '実績（当該年度）
                    CHERRW(175, OUTCNT) = Val(dbReader("tb2_H13204")).ToString("#,0")        '実績（前年度）
                    CHERRW(259, OUTCNT) = If(dbReader("tb1_H09204") >= dbReader("tb2_H13204"), "○", "×")   '達否

                    CHERRW(23, OUTCNT) = "K1F4169"                             '項目ID
                    CHERRW(107, OUTCNT) = Val(dbReader("tb1_H09401")).ToString("#,0")        '実績（当該年度）
                    CHERRW(191, OUTCNT) = Val(dbReader("tb2_H13401")).ToString("#,0")        '実績（前年度）
                    CHERRW(275, OUTCNT) = If(dbReader("tb1_H09401") >= dbReader("tb2_H13401"), "○", "×")   '達否

                    CHERRW(25, OUTCNT) = "K1F4171"                             '項目ID
                    CHERRW(109, OUTCNT) = Val(dbReader("tb1_H09402")).ToString("#,0")        '実績（当該年度）
                    CHERRW(193, OUTCNT) = Val(dbReader("tb2_H13402")).ToString("#,0")        '実績（前年度）
                    CHERRW(277, OUTCNT) = If(dbReader("tb1_H09402") >= dbReader("tb2_H13402"), "○", "×")   '達否

                    CHERRW(27, OUTCNT) = "K1F4173"                             '項目ID
                    CHERRW(111, OUTCNT) = Val(dbReader("tb1_H09403")).ToString("#,0")        '実績（当該年度）
                    CHERRW(195, OUTCNT) = Val(dbReader("tb2_H13403")).ToString("#,0")        '実績（前年度）
                    CHERRW(279, OUTCNT) = If(dbReader("tb1_H09403") >= dbReader("tb2_H13403"), "○", "×")   '達否

                    CHERRW(29, OUTCNT) = "K1F4175"                             '項目ID
                    CHERRW(113, OUTCNT) = Val(dbReader("tb1_H09404")).ToString("#,0")        '実績（当該年度）
                    CHERRW(197, OUTCNT) = Val(dbReader("tb2_H13404")).ToString("#,0")        '実績（前年度）
                    CHERRW(281, OUTCNT) = If(dbReader("tb1_H09404") >= dbReader("tb2_H13404"), "○", "×")   '達否

                    ' Slot 37 (K1F4183) uses the same column positions as K1F4133 in 基023F4CHK3,
                    ' but the two live on different report rows.
                    CHERRW(37, OUTCNT) = "K1F4183"                             '項目ID
                    CHERRW(121, OUTCNT) = Val(dbReader("tb1_H09501")).ToString("#,0")        '実績（当該年度）
                    CHERRW(205, OUTCNT) = Val(dbReader("tb2_H13501")).ToString("#,0")        '実績（前年度）
                    CHERRW(289, OUTCNT) = If(dbReader("tb1_H09501") >= dbReader("tb2_H13501"), "○", "×")   '達否

                    CHERRW(41, OUTCNT) = "K1F4187"                             '項目ID
                    CHERRW(125, OUTCNT) = Val(dbReader("tb1_H09502")).ToString("#,0")        '実績（当該年度）
                    CHERRW(209, OUTCNT) = Val(dbReader("tb2_H13502")).ToString("#,0")        '実績（前年度）
                    CHERRW(293, OUTCNT) = If(dbReader("tb1_H09502") >= dbReader("tb2_H13502"), "○", "×")   '達否

                    CHERRW(45, OUTCNT) = "K1F4191"                             '項目ID
                    CHERRW(129, OUTCNT) = Val(dbReader("tb1_H09503")).ToString("#,0")        '実績（当該年度）
                    CHERRW(213, OUTCNT) = Val(dbReader("tb2_H13503")).ToString("#,0")        '実績（前年度）
                    CHERRW(297, OUTCNT) = If(dbReader("tb1_H09503") >= dbReader("tb2_H13503"), "○", "×")   '達否

                    CHERRW(49, OUTCNT) = "K1F4195"                             '項目ID
                    CHERRW(133, OUTCNT) = Val(dbReader("tb1_H09504")).ToString("#,0")        '実績（当該年度）
                    CHERRW(217, OUTCNT) = Val(dbReader("tb2_H13504")).ToString("#,0")        '実績（前年度）
                    CHERRW(301, OUTCNT) = If(dbReader("tb1_H09504") >= dbReader("tb2_H13504"), "○", "×")   '達否

                Loop
            End If
            ' The reader is disposed here and the reference cleared so the Finally block does not
            ' dispose it again, as above.
            dbReader.Dispose()
            dbReader = Nothing
        Catch ex As Exception
            Throw New Exception("基023F4CHK4 " & ex.Message, ex)
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Dispose()
            End If

        End Try
        基023F4CHK4 = True

    End Function

    ''' <summary>
    ''' Compares eight pairs, H09701–H09704 and H09801–H09804 against H13701–H13704 and
    ''' H13801–H13804, using the same join, insurer selection and 84-step slot layout. As with the
    ''' other two functions, a normal return is always True and a failure is rethrown with the
    ''' function name prefixed.
    ''' </summary>
    Public Function 基023F4CHK5(ByVal g選択 As Integer) As Boolean
        'V30.0 対象年度に因らないようXX年度
        Dim dbReader As OdbcDataReader = Nothing
        Dim SQL As String = ""

        '2.SQL作成
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ", tb1.H09701 As tb1_H09701"
        SQL = SQL & ", tb1.H09702 As tb1_H09702"
        SQL = SQL & ", tb1.H09703 As tb1_H09703"
        SQL = SQL & ", tb1.H09704 As tb1_H09704"

        SQL = SQL & ", tb1.H09801 As tb1_H09801"
        SQL = SQL & ", tb1.H09802 As tb1_H09802"
        SQL = SQL & ", tb1.H09803 As tb1_H09803"
        SQL = SQL & ", tb1.H09804 As tb1_H09804"

        SQL = SQL & ", tb2.H13701 As tb2_H13701"
        SQL = SQL & ", tb2.H13702 As tb2_H13702"
        SQL = SQL & ", tb2.H13703 As tb2_H13703"
        SQL = SQL & ", tb2.H13704 As tb2_H13704"

        SQL = SQL & ", tb2.H13801 As tb2_H13801"
        SQL = SQL & ", tb2.H13802 As tb2_H13802"
        SQL = SQL & ", tb2.H13803 As tb2_H13803"
        SQL = SQL & ", tb2.H13804 As tb2_H13804"

        SQL = SQL & " FROM 様式23HF04 As tb1 "
        SQL = SQL & " INNER JOIN 様式23HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' The filter is identical to the other two functions, so for the same g選択 all three report
        ' on the same set of insurers.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F4CHK5 = False
        Try

            'SQL実行
            dbReader = dbj.ExecuteSql2(SQL)
            If dbReader.HasRows Then
                Do While dbReader.Read = True
                    Dim 年度 As Date = dbReader("tb1_年度")
                    'エラー情報出力
                    OUTCNT = OUTCNT + 1    'エラーレポート出力行のインクリメント

                    '（注１）
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = CStr(dbReader("tb1_年度"))                       '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = CStr(dbReader("tb1_都道府県番号"))               '都道府県
                    CHERRW(dc.保険者番号, OUTCNT) = CStr(dbReader("tb1_保険者番号"))                 '保険者

                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "17"                                                   '帳票ID
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その4)"  '帳票名称

                    ' The first four items take slots 15 to 21 in steps of 2; for example, K1F4211
                    ' at 15 writes to 99, 183 and 267.
                    CHERRW(15, OUTCNT) = "K1F4211"                             '項目ID
                    CHERRW(99, OUTCNT) = Val(dbReader("tb1_H09701")).ToString("#,0")        '実績（当該年度）
                    CHERRW(183, OUTCNT) = Val(dbReader("tb2_H13701")).ToString("#,0")        '実績（前年度）
                    CHERRW(267, OUTCNT) = If(dbReader("tb1_H09701") >= dbReader("tb2_H13701"), "○", "×")   '達否

                    CHERRW(17, OUTCNT) = "K1F4213"                             '項目ID
                    CHERRW(101, OUTCNT) = Val(dbReader("tb1_H09702")).ToString("#,0")        '実績（当該年度）
                    CHERRW(185, OUTCNT) = Val(dbReader("tb2_H13702")).ToString("#,0")        '実績（前年度）
                    CHERRW(269, OUTCNT) = If(dbReader("tb1_H09702") >= dbReader("tb2_H13702"), "○", "×")   '達否

                    CHERRW(19, OUTCNT) = "K1F4215"                             '項目ID
                    CHERRW(103, OUTCNT) = Val(dbReader("tb1_H09703")).ToString("#,0")        '実績（当該年度）
                    CHERRW(187, OUTCNT) = Val(dbReader("tb2_H13703")).ToString("#,0")        '実績（前年度）
                    CHERRW(271, OUTCNT) = If(dbReader("tb1_H09703") >= dbReader("tb2_H13703"), "○", "×")   '達否

                    CHERRW(21, OUTCNT) = "K1F4217"                             '項目ID
                    CHERRW(105, OUTCNT) = Val(dbReader("tb1_H09704")).ToString("#,0")        '実績（当該年度）
                    CHERRW(189, OUTCNT) = Val(dbReader("tb2_H13704")).ToString("#,0")        '実績（前年度）
                    CHERRW(273, OUTCNT) = If(dbReader("tb1_H09704") >= dbReader("tb2_H13704"), "○", "×")   '達否

                    ' The second group steps by 4 from 29 to 41; for example, K1F4225 at 29 writes
                    ' to 113, 197 and 281.
                    CHERRW(29, OUTCNT) = "K1F4225"                             '項目ID
                    CHERRW(113, OUTCNT) = Val(dbReader("tb1_H09801")).ToString("#,0")        '実績（当該年度）
                    CHERRW(197, OUTCNT) = Val(dbReader("tb2_H13801")).ToString("#,0")        '実績（前年度）
                    CHERRW(281, OUTCNT) = If(dbReader("tb1_H09801") >= dbReader("tb2_H13801"), "○", "×")   '達否

                    CHERRW(33, OUTCNT) = "K1F4229"                             '項目ID
                    CHERRW(117, OUTCNT) = Val(dbReader("tb1_H09802")).ToString("#,0")        '実績（当該年度）
                    CHERRW(201, OUTCNT) = Val(dbReader("tb2_H13802")).ToString("#,0")        '実績（前年度）
                    CHERRW(285, OUTCNT) = If(dbReader("tb1_H09802") >= dbReader("tb2_H13802"), "○", "×")   '達否

                    CHERRW(37, OUTCNT) = "K1F4233"                             '項目ID
                    CHERRW(121, OUTCNT) = Val(dbReader("tb1_H09803")).ToString("#,0")        '実績（当該年度）
                    CHERRW(205, OUTCNT) = Val(dbReader("tb2_H13803")).ToString("#,0")        '実績（前年度）
                    CHERRW(289, OUTCNT) = If(dbReader("tb1_H09803") >= dbReader("tb2_H13803"), "○", "×")   '達否

                    CHERRW(41, OUTCNT) = "K1F4237"                             '項目ID
                    CHERRW(125, OUTCNT) = Val(dbReader("tb1_H09804")).ToString("#,0")        '実績（当該年度）
                    CHERRW(209, OUTCNT) = Val(dbReader("tb2_H13804")).ToString("#,0")        '実績（前年度）
                    CHERRW(293, OUTCNT) = If(dbReader("tb1_H09804") >= dbReader("tb2_H13804"), "○", "×")   '達否

                Loop
            End If
            dbReader.Dispose()
            dbReader = Nothing
        Catch ex As Exception
            ' As in the other functions, the failing function's name is put in front of the
            ' message and the original is kept as the inner exception.
            Throw New Exception("基023F4CHK5 " & ex.Message, ex)
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Dispose()
            End If

        End Try
        基023F4CHK5 = True

    End Function

End Class
