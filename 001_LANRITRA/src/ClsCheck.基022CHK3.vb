' Runs data checks for two report forms and appends one result record per matching database row to
' the shared CHERRW array, advancing the shared counter OUTCNT. Each function builds a SELECT
' filtered by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and the g選択 mode, reads rows through dbj.ExecuteSql2, and
' fills fixed slots in the current CHERRW column. Within a column, row n holds a check code, n+84
' the formatted value, n+168 the comparison value or allowed range, and n+252 the ○/× verdict.
' Option Strict Off lets the verdict lines compare reader fields as late-bound Objects.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsCheck
    ''' <summary>
    ''' Checks six pairs of 様式22H fields and records pattern 26; each pair passes only when the
    ''' first field is greater than or equal to the second.
    ''' </summary>
    Public Function 基022CHK3(ByVal g選択 As Integer) As Boolean

        Dim rtn As Boolean = False
        Dim rs As OdbcDataReader = Nothing
        Dim SQL = ""

        SQL = "SELECT "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ", tb1.保険者番号 As tb1_保険者番号"
        SQL += ", tb1.H025B As tb1_H025B"
        SQL += ", tb1.H013B As tb1_H013B"
        SQL += ", tb1.H023B As tb1_H023B"
        SQL += ", tb1.H014B As tb1_H014B"
        SQL += ", tb1.H024B As tb1_H024B"
        SQL += ", tb1.H015B As tb1_H015B"
        SQL += ", tb1.H092B As tb1_H092B"
        SQL += ", tb1.A112B As tb1_A112B"
        SQL += ", tb1.H095B As tb1_H095B"
        SQL += ", tb1.A115B As tb1_A115B"
        SQL += ", tb1.H098B As tb1_H098B"
        SQL += ", tb1.A118B As tb1_A118B"

        SQL += " FROM 様式22H As tb1 "

        ' g選択 is written into the SQL as a literal, so only one OR branch can be true: with 0 it
        ' becomes "(0=0 AND 保険者番号=…) OR (0=1 …)", which selects the single current insurer; with 1
        ' it selects every insurer in the prefecture whose 保険者マスタ row has SEL=1.
        SQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        rtn = False
        Try
            rs = dbj.ExecuteSql2(SQL)
            If rs.HasRows Then
                Do While rs.Read
                    Dim W_年度 As Date = rs("tb1_年度")                 '年度

                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, so each record is a column
                    ' indexed by OUTCNT, and rows stay fixed at 0..400. OUTCNT is shared, so later
                    ' checks append after earlier ones.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = rs("tb1_年度")               '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = rs("tb1_都道府県番号")               '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = rs("tb1_保険者番号")               '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 26                                   '様式コード
                    CHERRW(dc.様式名, OUTCNT) = "様式第２－２号"
                    ' Slot layout example: code in row 6, value in 90 (6+84), comparison value in
                    ' 174 (6+168), verdict in 258 (6+252).
                    CHERRW(6, OUTCNT) = "K021102"
                    ' Val turns the field into a Double and "#,0" adds digit grouping, so 12345 is
                    ' shown as "12,345". A field with no leading number is shown as "0".
                    CHERRW(90, OUTCNT) = (Val(rs("tb1_H013B"))).ToString("#,0") '人
                    CHERRW(174, OUTCNT) = (Val(rs("tb1_H023B"))).ToString("#,0") '人
                    ' The verdict compares the raw reader values rather than the Val results, so
                    ' it follows late-bound Object comparison rules.
                    CHERRW(258, OUTCNT) = If(rs("tb1_H013B") >= rs("tb1_H023B"), "○", "×")
                    CHERRW(8, OUTCNT) = "K021104"
                    CHERRW(92, OUTCNT) = (Val(rs("tb1_H014B"))).ToString("#,0") '人
                    CHERRW(176, OUTCNT) = (Val(rs("tb1_H024B"))).ToString("#,0") '人
                    CHERRW(260, OUTCNT) = If(rs("tb1_H014B") >= rs("tb1_H024B"), "○", "×")
                    CHERRW(10, OUTCNT) = "K021106"
                    CHERRW(94, OUTCNT) = (Val(rs("tb1_H015B"))).ToString("#,0") '人
                    ' In this pair, H015B is checked against H025B, which is the field selected
                    ' first in the query.
                    CHERRW(178, OUTCNT) = (Val(rs("tb1_H025B"))).ToString("#,0") '人
                    CHERRW(262, OUTCNT) = If(rs("tb1_H015B") >= rs("tb1_H025B"), "○", "×")
                    CHERRW(18, OUTCNT) = "K021114"
                    CHERRW(102, OUTCNT) = (Val(rs("tb1_H092B"))).ToString("#,0") '人
                    CHERRW(186, OUTCNT) = (Val(rs("tb1_A112B"))).ToString("#,0") '人
                    CHERRW(270, OUTCNT) = If(rs("tb1_H092B") >= rs("tb1_A112B"), "○", "×")
                    CHERRW(20, OUTCNT) = "K021116"
                    CHERRW(104, OUTCNT) = (Val(rs("tb1_H095B"))).ToString("#,0") '人
                    CHERRW(188, OUTCNT) = (Val(rs("tb1_A115B"))).ToString("#,0") '人
                    CHERRW(272, OUTCNT) = If(rs("tb1_H095B") >= rs("tb1_A115B"), "○", "×")
                    CHERRW(22, OUTCNT) = "K021118"
                    CHERRW(106, OUTCNT) = (Val(rs("tb1_H098B"))).ToString("#,0") '人
                    CHERRW(190, OUTCNT) = (Val(rs("tb1_A118B"))).ToString("#,0") '人
                    CHERRW(274, OUTCNT) = If(rs("tb1_H098B") >= rs("tb1_A118B"), "○", "×")

                Loop
            End If
            ' Setting rs to Nothing after disposing it keeps the Finally block from disposing it a
            ' second time. If an exception occurs before this point, Finally disposes the reader
            ' instead.
            rs.Dispose()
            rs = Nothing
        Catch ex As Exception
            ' The message is prefixed with the function name, and the original exception is kept
            ' as the inner exception.
            Throw New Exception("基022CHK3 " & ex.Message, ex)
        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try
        ' The result is True even when verdicts are ×. Failures appear only in the CHERRW verdict
        ' slots.
        Return True 'チェックOK
    End Function
    ''' <summary>
    ''' Checks 様式2-2附表(その1) as pattern 7. Four H041xx codes must be 1, 2 or 3, and four H022xx
    ''' percentages plus the H022I total must fall within 0–100 inclusive.
    ''' </summary>
    Public Function 基022F1CHK1(ByVal g選択 As Integer) As Boolean

        Dim rtn As Boolean = False
        Dim rs As OdbcDataReader = Nothing
        Dim SQL = ""

        SQL = "SELECT "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ", tb1.保険者番号 As tb1_保険者番号"
        SQL += ", tb1.H01001 As tb1_H01001"
        SQL += ", tb1.H04101 As tb1_H04101"
        SQL += ", tb1.H01002 As tb1_H01002"
        SQL += ", tb1.H04102 As tb1_H04102"
        SQL += ", tb1.H01003 As tb1_H01003"
        SQL += ", tb1.H04103 As tb1_H04103"
        SQL += ", tb1.H01004 As tb1_H01004"
        SQL += ", tb1.H04104 As tb1_H04104"
        SQL += ", tb1.H02201 As tb1_H02201"
        SQL += ", tb1.H02202 As tb1_H02202"
        SQL += ", tb1.H02203 As tb1_H02203"
        SQL += ", tb1.H02204 As tb1_H02204"
        SQL += ", tb1.H022I As tb1_H022I"
        SQL += ", tb1.H01101 As tb1_H01101"
        SQL += ", tb1.H01102 As tb1_H01102"
        SQL += ", tb1.H01103 As tb1_H01103"
        SQL += ", tb1.H01104 As tb1_H01104"
        SQL += ", tb1.H01201 As tb1_H01201"
        SQL += ", tb1.H01202 As tb1_H01202"
        SQL += ", tb1.H01203 As tb1_H01203"
        SQL += ", tb1.H01204 As tb1_H01204"
        SQL += ", tb1.H01301 As tb1_H01301"
        SQL += ", tb1.H01302 As tb1_H01302"
        SQL += ", tb1.H01303 As tb1_H01303"
        SQL += ", tb1.H01304 As tb1_H01304"
        SQL += ", tb2.H02301 As tb2_H02301"
        SQL += ", tb2.H05301 As tb2_H05301"
        SQL += ", tb2.H06301 As tb2_H06301"
        SQL += ", tb2.H02302 As tb2_H02302"
        SQL += ", tb2.H05302 As tb2_H05302"
        SQL += ", tb2.H06302 As tb2_H06302"
        SQL += ", tb2.H02303 As tb2_H02303"
        SQL += ", tb2.H05303 As tb2_H05303"
        SQL += ", tb2.H06303 As tb2_H06303"
        SQL += ", tb2.H02304 As tb2_H02304"
        SQL += ", tb2.H05304 As tb2_H05304"
        SQL += ", tb2.H06304 As tb2_H06304"

        SQL += " FROM 様式22HF1 As tb1 "
        ' Because this is an inner join, an insurer is checked only when it has a row in both
        ' 様式22HF1 and 様式22HF12 for the same year and prefecture.
        SQL += " INNER JOIN 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        SQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        rtn = False
        Try
            rs = dbj.ExecuteSql2(SQL)
            If rs.HasRows Then
                Do While rs.Read
                    Dim W_年度 As Date = rs("tb1_年度")                 '年度

                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = rs("tb1_年度")               '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = rs("tb1_都道府県番号")               '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = rs("tb1_保険者番号")               '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7                                   '様式コード
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"
                    ' The check code is filled only when the matching H010xx field is non-empty,
                    ' and otherwise it is blank. The value, allowed text and verdict slots are
                    ' filled either way.
                    CHERRW(5, OUTCNT) = If(rs("tb1_H01001") <> "", "K1F1001", "")
                    CHERRW(89, OUTCNT) = (Val(rs("tb1_H04101"))).ToString("#,0")
                    CHERRW(173, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    ' Or evaluates all three comparisons, and the value must equal one of them
                    ' exactly. For example, 2 gives ○, while 4 or 0 gives ×.
                    CHERRW(257, OUTCNT) = If(rs("tb1_H04101") = 1 Or rs("tb1_H04101") = 2 Or rs("tb1_H04101") = 3, "○", "×")

                    CHERRW(6, OUTCNT) = If(rs("tb1_H01002") <> "", "K1F1002", "")
                    CHERRW(90, OUTCNT) = (Val(rs("tb1_H04102"))).ToString("#,0")
                    CHERRW(174, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(258, OUTCNT) = If(rs("tb1_H04102") = 1 Or rs("tb1_H04102") = 2 Or rs("tb1_H04102") = 3, "○", "×")

                    CHERRW(7, OUTCNT) = If(rs("tb1_H01003") <> "", "K1F1003", "")
                    CHERRW(91, OUTCNT) = (Val(rs("tb1_H04103"))).ToString("#,0")
                    CHERRW(175, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(259, OUTCNT) = If(rs("tb1_H04103") = 1 Or rs("tb1_H04103") = 2 Or rs("tb1_H04103") = 3, "○", "×")

                    CHERRW(8, OUTCNT) = If(rs("tb1_H01004") <> "", "K1F1004", "")
                    CHERRW(92, OUTCNT) = (Val(rs("tb1_H04104"))).ToString("#,0")
                    CHERRW(176, OUTCNT) = "｢1｣･｢2｣･｢3｣"
                    CHERRW(260, OUTCNT) = If(rs("tb1_H04104") = 1 Or rs("tb1_H04104") = 2 Or rs("tb1_H04104") = 3, "○", "×")

                    ' Row 12 is gated by H01001, the same field that gates row 5, so each H022xx
                    ' percentage shares the gate of its matching H041xx code.
                    CHERRW(12, OUTCNT) = If(rs("tb1_H01001") <> "", "K1F1008", "")
                    CHERRW(96, OUTCNT) = (Val(rs("tb1_H02201"))).ToString("#,0")
                    CHERRW(180, OUTCNT) = "０　～ １００"
                    ' Both bounds are inclusive, so 0 and 100 pass and 101 fails. The And operator
                    ' evaluates both comparisons.
                    CHERRW(264, OUTCNT) = If(rs("tb1_H02201") >= 0 And rs("tb1_H02201") <= 100, "○", "×")

                    CHERRW(13, OUTCNT) = If(rs("tb1_H01002") <> "", "K1F1009", "")
                    CHERRW(97, OUTCNT) = (Val(rs("tb1_H02202"))).ToString("#,0")
                    CHERRW(181, OUTCNT) = "０　～ １００"
                    CHERRW(265, OUTCNT) = If(rs("tb1_H02202") >= 0 And rs("tb1_H02202") <= 100, "○", "×")

                    CHERRW(14, OUTCNT) = If(rs("tb1_H01003") <> "", "K1F1010", "")
                    CHERRW(98, OUTCNT) = (Val(rs("tb1_H02203"))).ToString("#,0")
                    CHERRW(182, OUTCNT) = "０　～ １００"
                    CHERRW(266, OUTCNT) = If(rs("tb1_H02203") >= 0 And rs("tb1_H02203") <= 100, "○", "×")

                    CHERRW(15, OUTCNT) = If(rs("tb1_H01004") <> "", "K1F1011", "")
                    CHERRW(99, OUTCNT) = (Val(rs("tb1_H02204"))).ToString("#,0")
                    CHERRW(183, OUTCNT) = "０　～ １００"
                    CHERRW(267, OUTCNT) = If(rs("tb1_H02204") >= 0 And rs("tb1_H02204") <= 100, "○", "×")

                    ' The total's code K1F1015 appears if any one of the four H010xx fields is
                    ' non-empty.
                    CHERRW(19, OUTCNT) = If(rs("tb1_H01001") <> "" Or rs("tb1_H01002") <> "" Or rs("tb1_H01003") <> "" Or rs("tb1_H01004") <> "", "K1F1015", "")
                    CHERRW(103, OUTCNT) = (Val(rs("tb1_H022I"))).ToString("#,0")
                    CHERRW(187, OUTCNT) = "０　～ １００"
                    ' H022I is range-checked like the individual percentages, and only its own
                    ' value is tested against 0–100.
                    CHERRW(271, OUTCNT) = If(rs("tb1_H022I") >= 0 And rs("tb1_H022I") <= 100, "○", "×")

                Loop
            End If
            rs.Dispose()
            rs = Nothing
        Catch ex As Exception
            ' The error is wrapped in the same way as in 基022CHK3, so the caller can see which
            ' check failed.
            Throw New Exception("基022F1CHK1 " & ex.Message, ex)
        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try
        ' As in the other check, the function returns True whatever the verdicts are.
        Return True 'チェックOK
    End Function

End Class
