' Runs a cross-form consistency check over three joined tables and appends one result row per
' matching insurer to the shared CHERRW grid, advancing the shared OUTCNT counter. For every
' joined record it checks fourteen rules, each comparing a sum of three figures against one limit
' figure. For each rule it stores a rule code, the formatted sum, the formatted limit and a ○/×
' verdict in fixed columns. Option Strict Off is needed because reader items come back as Object
' and are added and compared through late binding.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Partial Public Class ClsCheck


    ''' <summary>
    ''' g選択 selects the scope: 0 checks only the insurer in gﾎｹﾝｼｬﾊﾞﾝｼﾞｮｳ, 1 checks every insurer
    ''' flagged SEL=1 in 保険者マスタ. Any other value matches no rows, so nothing is appended. The
    ''' function returns True when the scan finishes, and any failure is rethrown.
    ''' </summary>
    Function 基024F1CHK5(ByVal g選択 As Integer) As Boolean

        Dim RS As OdbcDataReader = Nothing

        ' Each column gets an alias prefixed with its table (tb1_, tb2_, tb3_) so the reader can
        ' address fields from different tables unambiguously by name.
        Dim SQL As String = ""
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ", tb1.H01402 As tb1_H01402"
        SQL = SQL & ", tb1.H01802 As tb1_H01802"
        SQL = SQL & ", tb1.H01403 As tb1_H01403"
        SQL = SQL & ", tb1.H01803 As tb1_H01803"
        SQL = SQL & ", tb1.H01404 As tb1_H01404"
        SQL = SQL & ", tb1.H01804 As tb1_H01804"
        SQL = SQL & ", tb1.H01501 As tb1_H01501"
        SQL = SQL & ", tb1.H01901 As tb1_H01901"
        SQL = SQL & ", tb1.H01502 As tb1_H01502"
        SQL = SQL & ", tb1.H01902 As tb1_H01902"
        SQL = SQL & ", tb1.H01503 As tb1_H01503"
        SQL = SQL & ", tb1.H01903 As tb1_H01903"
        SQL = SQL & ", tb1.H01504 As tb1_H01504"
        SQL = SQL & ", tb1.H01904 As tb1_H01904"
        SQL = SQL & ", tb2.H02402 As tb2_H02402"
        SQL = SQL & ", tb2.H05402 As tb2_H05402"
        SQL = SQL & ", tb2.H06402 As tb2_H06402"
        SQL = SQL & ", tb2.H05802 As tb2_H05802"
        SQL = SQL & ", tb2.H02403 As tb2_H02403"
        SQL = SQL & ", tb2.H05403 As tb2_H05403"
        SQL = SQL & ", tb2.H06403 As tb2_H06403"
        SQL = SQL & ", tb2.H05803 As tb2_H05803"
        SQL = SQL & ", tb2.H02404 As tb2_H02404"
        SQL = SQL & ", tb2.H05404 As tb2_H05404"
        SQL = SQL & ", tb2.H06404 As tb2_H06404"
        SQL = SQL & ", tb2.H05804 As tb2_H05804"
        SQL = SQL & ", tb2.H02501 As tb2_H02501"
        SQL = SQL & ", tb2.H05501 As tb2_H05501"
        SQL = SQL & ", tb2.H06501 As tb2_H06501"
        SQL = SQL & ", tb2.H05901 As tb2_H05901"
        SQL = SQL & ", tb2.H02502 As tb2_H02502"
        SQL = SQL & ", tb2.H05502 As tb2_H05502"
        SQL = SQL & ", tb2.H06502 As tb2_H06502"
        SQL = SQL & ", tb2.H05902 As tb2_H05902"
        SQL = SQL & ", tb2.H02503 As tb2_H02503"
        SQL = SQL & ", tb2.H05503 As tb2_H05503"
        SQL = SQL & ", tb2.H06503 As tb2_H06503"
        SQL = SQL & ", tb2.H05903 As tb2_H05903"
        SQL = SQL & ", tb2.H02504 As tb2_H02504"
        SQL = SQL & ", tb2.H05504 As tb2_H05504"
        SQL = SQL & ", tb2.H06504 As tb2_H06504"
        SQL = SQL & ", tb2.H05904 As tb2_H05904"
        SQL = SQL & ", tb3.H09402 As tb3_H09402"
        SQL = SQL & ", tb3.H11402 As tb3_H11402"
        SQL = SQL & ", tb3.H09403 As tb3_H09403"
        SQL = SQL & ", tb3.H11403 As tb3_H11403"
        SQL = SQL & ", tb3.H09404 As tb3_H09404"
        SQL = SQL & ", tb3.H11404 As tb3_H11404"
        SQL = SQL & ", tb3.H09501 As tb3_H09501"
        SQL = SQL & ", tb3.H11501 As tb3_H11501"
        SQL = SQL & ", tb3.H09502 As tb3_H09502"
        SQL = SQL & ", tb3.H11502 As tb3_H11502"
        SQL = SQL & ", tb3.H09503 As tb3_H09503"
        SQL = SQL & ", tb3.H11503 As tb3_H11503"
        SQL = SQL & ", tb3.H09504 As tb3_H09504"
        SQL = SQL & ", tb3.H11504 As tb3_H11504"
        SQL = SQL & " FROM 様式24HF01 As tb1 "
        ' The inner joins on year, prefecture and insurer mean an insurer is checked only if it
        ' has a row in all three tables. A row missing from any one of them drops that insurer
        ' silently.
        SQL = SQL & " INNER JOIN 様式24HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        SQL = SQL & " INNER JOIN 様式24HF013 As tb3 On tb1.年度 =  tb3.年度 AND tb1.都道府県番号 =  tb3.都道府県番号 AND tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is written into the SQL as a literal, so the database evaluates the scope. With
        ' g選択=1 the text becomes "(1=0 AND …) OR (1=1 AND (select SEL …)=1)", and the insurer
        ' filter is ignored. The scalar subquery must return at most one master row per
        ' prefecture/insurer pair.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1CHK5 = False


        Try
            RS = dbj.ExecuteSql2(SQL)

            ' When there are no rows the loop is skipped, OUTCNT and CHERRW are left unchanged,
            ' and the function still returns True.
            If RS.HasRows Then
                Do Until RS.Read = False

                    Dim WK_年度 As Date = RS.Item("tb1_年度")


                    ' OUTCNT is shared with other checks, so rows from this method are appended
                    ' after whatever is already in the grid. If OUTCNT was 5 on entry, the first
                    ' match is written to row 6.
                    OUTCNT = OUTCNT + 1

                    ' ReDim Preserve can only grow the last dimension, so the first dimension
                    ' stays at 0–400 columns and the grid gains one row per match.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = RS.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = RS.Item("tb1_保険者番号")
                    ' Pattern number 19 and the form name mark every row as coming from this
                    ' check.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)"
                    ' Each rule uses four columns spaced 84 apart: the code at c, the sum at c+84,
                    ' the limit at c+168 and the verdict at c+252. For K1F1202 that gives 6, 90,
                    ' 174 and 258.
                    CHERRW(6, OUTCNT) = "K1F1202"
                    ' Val converts the late-bound sum to Double before formatting, and "#,0" adds
                    ' thousands separators with no decimals. For example, 1000+250+34 is shown as
                    ' "1,284".
                    CHERRW(90, OUTCNT) = Val(RS.Item("tb1_H01402") + RS.Item("tb2_H02402") + RS.Item("tb3_H09402")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(RS.Item("tb1_H01802")).ToString("#,0")
                    ' The verdict recomputes the same sum. It gives ○ when the sum does not exceed
                    ' the limit and × otherwise. For example, 120+50+30=200 against a limit of 200
                    ' gives ○, and against 199 gives ×.
                    CHERRW(258, OUTCNT) = If(RS.Item("tb1_H01402") + RS.Item("tb2_H02402") + RS.Item("tb3_H09402") <= RS.Item("tb1_H01802"), "○", "×")
                    ' Even-numbered codes follow a second pattern: two tb2 fields plus one tb3
                    ' field, compared against a tb2 limit. Odd positions use one field from each
                    ' of the three tables against a tb1 limit.
                    CHERRW(8, OUTCNT) = "K1F1204"
                    CHERRW(92, OUTCNT) = Val(RS.Item("tb2_H05402") + RS.Item("tb2_H06402") + RS.Item("tb3_H11402")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(RS.Item("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(RS.Item("tb2_H05402") + RS.Item("tb2_H06402") + RS.Item("tb3_H11402") <= RS.Item("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1206"
                    CHERRW(94, OUTCNT) = Val(RS.Item("tb1_H01403") + RS.Item("tb2_H02403") + RS.Item("tb3_H09403")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(RS.Item("tb1_H01803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(RS.Item("tb1_H01403") + RS.Item("tb2_H02403") + RS.Item("tb3_H09403") <= RS.Item("tb1_H01803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1208"
                    CHERRW(96, OUTCNT) = Val(RS.Item("tb2_H05403") + RS.Item("tb2_H06403") + RS.Item("tb3_H11403")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(RS.Item("tb2_H05803")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(RS.Item("tb2_H05403") + RS.Item("tb2_H06403") + RS.Item("tb3_H11403") <= RS.Item("tb2_H05803"), "○", "×")
                    CHERRW(14, OUTCNT) = "K1F1210"
                    CHERRW(98, OUTCNT) = Val(RS.Item("tb1_H01404") + RS.Item("tb2_H02404") + RS.Item("tb3_H09404")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(RS.Item("tb1_H01804")).ToString("#,0")
                    CHERRW(266, OUTCNT) = If(RS.Item("tb1_H01404") + RS.Item("tb2_H02404") + RS.Item("tb3_H09404") <= RS.Item("tb1_H01804"), "○", "×")
                    CHERRW(16, OUTCNT) = "K1F1212"
                    CHERRW(100, OUTCNT) = Val(RS.Item("tb2_H05404") + RS.Item("tb2_H06404") + RS.Item("tb3_H11404")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(RS.Item("tb2_H05804")).ToString("#,0")
                    CHERRW(268, OUTCNT) = If(RS.Item("tb2_H05404") + RS.Item("tb2_H06404") + RS.Item("tb3_H11404") <= RS.Item("tb2_H05804"), "○", "×")
                    ' This method leaves columns 18–28 and their offset partners untouched. The
                    ' next block jumps from the 40x field suffixes to the 50x suffixes.
                    CHERRW(30, OUTCNT) = "K1F1226"
                    CHERRW(114, OUTCNT) = Val(RS.Item("tb1_H01501") + RS.Item("tb2_H02501") + RS.Item("tb3_H09501")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(RS.Item("tb1_H01901")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(RS.Item("tb1_H01501") + RS.Item("tb2_H02501") + RS.Item("tb3_H09501") <= RS.Item("tb1_H01901"), "○", "×")
                    CHERRW(32, OUTCNT) = "K1F1228"
                    CHERRW(116, OUTCNT) = Val(RS.Item("tb2_H05501") + RS.Item("tb2_H06501") + RS.Item("tb3_H11501")).ToString("#,0")
                    CHERRW(200, OUTCNT) = Val(RS.Item("tb2_H05901")).ToString("#,0")
                    CHERRW(284, OUTCNT) = If(RS.Item("tb2_H05501") + RS.Item("tb2_H06501") + RS.Item("tb3_H11501") <= RS.Item("tb2_H05901"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F1230"
                    CHERRW(118, OUTCNT) = Val(RS.Item("tb1_H01502") + RS.Item("tb2_H02502") + RS.Item("tb3_H09502")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(RS.Item("tb1_H01902")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(RS.Item("tb1_H01502") + RS.Item("tb2_H02502") + RS.Item("tb3_H09502") <= RS.Item("tb1_H01902"), "○", "×")
                    CHERRW(36, OUTCNT) = "K1F1232"
                    CHERRW(120, OUTCNT) = Val(RS.Item("tb2_H05502") + RS.Item("tb2_H06502") + RS.Item("tb3_H11502")).ToString("#,0")
                    CHERRW(204, OUTCNT) = Val(RS.Item("tb2_H05902")).ToString("#,0")
                    CHERRW(288, OUTCNT) = If(RS.Item("tb2_H05502") + RS.Item("tb2_H06502") + RS.Item("tb3_H11502") <= RS.Item("tb2_H05902"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F1234"
                    CHERRW(122, OUTCNT) = Val(RS.Item("tb1_H01503") + RS.Item("tb2_H02503") + RS.Item("tb3_H09503")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(RS.Item("tb1_H01903")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(RS.Item("tb1_H01503") + RS.Item("tb2_H02503") + RS.Item("tb3_H09503") <= RS.Item("tb1_H01903"), "○", "×")
                    CHERRW(40, OUTCNT) = "K1F1236"
                    CHERRW(124, OUTCNT) = Val(RS.Item("tb2_H05503") + RS.Item("tb2_H06503") + RS.Item("tb3_H11503")).ToString("#,0")
                    CHERRW(208, OUTCNT) = Val(RS.Item("tb2_H05903")).ToString("#,0")
                    CHERRW(292, OUTCNT) = If(RS.Item("tb2_H05503") + RS.Item("tb2_H06503") + RS.Item("tb3_H11503") <= RS.Item("tb2_H05903"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F1238"
                    CHERRW(126, OUTCNT) = Val(RS.Item("tb1_H01504") + RS.Item("tb2_H02504") + RS.Item("tb3_H09504")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(RS.Item("tb1_H01904")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(RS.Item("tb1_H01504") + RS.Item("tb2_H02504") + RS.Item("tb3_H09504") <= RS.Item("tb1_H01904"), "○", "×")
                    CHERRW(44, OUTCNT) = "K1F1240"
                    CHERRW(128, OUTCNT) = Val(RS.Item("tb2_H05504") + RS.Item("tb2_H06504") + RS.Item("tb3_H11504")).ToString("#,0")
                    CHERRW(212, OUTCNT) = Val(RS.Item("tb2_H05904")).ToString("#,0")
                    CHERRW(296, OUTCNT) = If(RS.Item("tb2_H05504") + RS.Item("tb2_H06504") + RS.Item("tb3_H11504") <= RS.Item("tb2_H05904"), "○", "×")
                Loop
            End If
            ' The reader is released and set to Nothing on success, so the Finally block does not
            ' dispose it a second time.
            RS.Dispose()
            RS = Nothing
        Catch ex As Exception
            ' The method name is prefixed to the message so a caller running many checks can tell
            ' which one failed. The original exception is kept as InnerException.
            Throw New Exception("基024F1CHK5 " & ex.Message, ex)
        Finally
            ' This covers failures thrown mid-loop, where the reader is still open. If ExecuteSql2
            ' itself failed, RS is still Nothing and there is nothing to release.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基024F1CHK5 = True

    End Function

End Class
