' Runs fixed checks on report data for one prefecture and year, appending one result row per
' matching database row to the shared CHERRW grid and advancing the shared OUTCNT counter. Each
' function builds an ODBC query filtered by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and a g選択 mode, reads the rows,
' and writes keys, a pattern number, a form name and check cells. A check group uses base column k
' for the item code, k+84 and k+168 for values, and k+252 for ○ or ×. Both functions only append,
' so calling them in turn accumulates their rows.
Option Strict Off
Imports System.Web
Imports System.Data.Odbc


Partial Public Class ClsCheck

    'チェックマスタ/追加項目 参照
    '【様式 2-2 附表(その2)】続
    '＊基022F2続CHK(g選択)
    Public Function 基022F2続CHK(ByVal g選択 As Integer) As Boolean

        Dim RL As Boolean
        Dim SQLSTR As String
        Dim Dr3 As OdbcDataReader = Nothing

        Dim 処理年月 As Date

        SQLSTR = ""
        SQLSTR = "SELECT "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ", tb1.H001 As tb1_H001"
        SQLSTR = SQLSTR & " FROM 様式22HF2N As tb1 "
        ' g選択 is pasted into the SQL as a literal. With 0 the text reads "(0=0 AND tb1.保険者番号=…) OR
        ' (0=1 AND …)", so only the current insurer matches. With 1, the subquery keeps insurers
        ' whose SEL is 1 in 保険者マスタ. Any other value makes both branches false and returns no rows.
        SQLSTR = SQLSTR & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        RL = False
        Try

            Dr3 = dbj.ExecuteSql2(SQLSTR)
            ' With no rows nothing is appended, OUTCNT is unchanged, and the function still
            ' returns True.
            If Dr3.HasRows Then

                Do While Dr3.Read

                    処理年月 = Dr3("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can grow only the last dimension, so rows are the second
                    ' index and the first stays 0 to 400. Rows written earlier, including those
                    ' from other checks, are kept.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = Dr3("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = Dr3("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = Dr3("tb1_保険者番号")
                    ' This pattern number identifies the check: 10 here and 11 in 基022F4CHK3.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 10 '行No
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その2)続"
                    ' The group at base 5 holds the code at 5, H001 at 89, the allowed-values text
                    ' at 173 and the verdict at 257.
                    CHERRW(5, OUTCNT) = "K1F2001"
                    ' Val reads the field as a number, and "#,0" adds thousands separators with no
                    ' decimals, so 12345 becomes "12,345".
                    CHERRW(89, OUTCNT) = Val(Dr3("tb1_H001")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "「１」・「２」"

                    ' The check passes only when H001 is 1 or 2. The raw reader value is compared
                    ' late-bound under Option Strict Off, so a value of 3 or 0 yields ×.
                    CHERRW(257, OUTCNT) = IIf(Dr3("tb1_H001") = 1 Or Dr3("tb1_H001") = 2, "○", "×")

                Loop

            End If

            ' Disposing and clearing Dr3 here keeps Finally from disposing it twice. If an
            ' exception comes first, Finally closes the reader instead.
            Dr3.Dispose()
            Dr3 = Nothing

        Catch ex As Exception
            ' The exception is rethrown with the function name prefixed to its message and the
            ' original kept as InnerException, so the caller can tell which check failed.
            Throw New Exception("基022F2続CHK " & ex.Message, ex)
        Finally
            If Not Dr3 Is Nothing Then
                Dr3.Dispose()
            End If
        End Try

        Return True

    End Function


    '【様式 2-2 附表(その4)】↔介護保険事業計画対比表
    '＊基022F4CHK3(g選択)
    Public Function 基022F4CHK3(ByVal g選択 As Integer) As Boolean

        Dim RL As Boolean
        Dim SQLSTR As String
        Dim Dr3 As OdbcDataReader = Nothing

        Dim 処理年月 As Date

        SQLSTR = ""
        SQLSTR = "SELECT "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ", tb1.H09802 As tb1_H09802"
        SQLSTR = SQLSTR & ", tb1.H09803 As tb1_H09803"
        SQLSTR = SQLSTR & ", tb1.H09804 As tb1_H09804"
        SQLSTR = SQLSTR & ", tb1.H09101 As tb1_H09101"
        SQLSTR = SQLSTR & ", tb1.H09102 As tb1_H09102"
        SQLSTR = SQLSTR & ", tb1.H09103 As tb1_H09103"
        SQLSTR = SQLSTR & ", tb1.H09104 As tb1_H09104"
        SQLSTR = SQLSTR & ", tb1.H09201 As tb1_H09201"
        SQLSTR = SQLSTR & ", tb1.H09202 As tb1_H09202"
        SQLSTR = SQLSTR & ", tb1.H09203 As tb1_H09203"
        SQLSTR = SQLSTR & ", tb2.H13801 As tb2_H13801"
        SQLSTR = SQLSTR & ", tb2.H15801 As tb2_H15801"
        SQLSTR = SQLSTR & ", tb2.H11802 As tb2_H11802"
        SQLSTR = SQLSTR & ", tb2.H13802 As tb2_H13802"
        SQLSTR = SQLSTR & ", tb2.H15802 As tb2_H15802"
        SQLSTR = SQLSTR & ", tb2.H11803 As tb2_H11803"
        SQLSTR = SQLSTR & ", tb2.H13803 As tb2_H13803"
        SQLSTR = SQLSTR & ", tb2.H15803 As tb2_H15803"
        SQLSTR = SQLSTR & ", tb2.H11804 As tb2_H11804"
        SQLSTR = SQLSTR & ", tb2.H13804 As tb2_H13804"
        SQLSTR = SQLSTR & ", tb2.H15804 As tb2_H15804"
        SQLSTR = SQLSTR & ", tb2.H13101 As tb2_H13101"
        SQLSTR = SQLSTR & ", tb2.H13102 As tb2_H13102"
        SQLSTR = SQLSTR & ", tb2.H13103 As tb2_H13103"
        SQLSTR = SQLSTR & ", tb2.H13104 As tb2_H13104"
        SQLSTR = SQLSTR & ", tb2.H13201 As tb2_H13201"
        SQLSTR = SQLSTR & ", tb2.H11201 As tb2_H11201"
        SQLSTR = SQLSTR & ", tb2.H15201 As tb2_H15201"
        SQLSTR = SQLSTR & ", tb2.H13202 As tb2_H13202"
        SQLSTR = SQLSTR & ", tb2.H11202 As tb2_H11202"
        SQLSTR = SQLSTR & ", tb2.H15202 As tb2_H15202"
        SQLSTR = SQLSTR & ", tb2.H13203 As tb2_H13203"
        SQLSTR = SQLSTR & ", tb2.H11203 As tb2_H11203"
        SQLSTR = SQLSTR & ", tb2.H15203 As tb2_H15203"

        SQLSTR = SQLSTR & " FROM 様式22HF4 As tb1 "
        ' The inner join on year, prefecture and insurer means an insurer missing from either
        ' table produces no row.
        SQLSTR = SQLSTR & " INNER JOIN 様式22HF42 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        SQLSTR = SQLSTR & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        RL = False
        Try

            Dr3 = dbj.ExecuteSql2(SQLSTR)
            If Dr3.HasRows Then

                Do While Dr3.Read

                    処理年月 = Dr3("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = Dr3("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = Dr3("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = Dr3("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 11 '行No
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)"

                    ' The group at base 31 holds the code at 31, the 様式22HF4 value at 115, the
                    ' 様式22HF42 value at 199 and the verdict at 283. Later groups keep the +84
                    ' spacing, e.g. 33/117/201/285.
                    CHERRW(31, OUTCNT) = "K1F4127"
                    CHERRW(115, OUTCNT) = Val(Dr3("tb1_H09101")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(Dr3("tb2_H13101")).ToString("#,0")
                    ' The verdict is ○ when the first raw value is at least the second, not the
                    ' formatted text. For example, 120 against 100 gives ○, while 99 against 100
                    ' gives ×.
                    CHERRW(283, OUTCNT) = IIf(Dr3("tb1_H09101") >= Dr3("tb2_H13101"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4129"
                    CHERRW(117, OUTCNT) = Val(Dr3("tb1_H09102")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(Dr3("tb2_H13102")).ToString("#,0")
                    CHERRW(285, OUTCNT) = IIf(Dr3("tb1_H09102") >= Dr3("tb2_H13102"), "○", "×")

                    CHERRW(35, OUTCNT) = "K1F4131"
                    CHERRW(119, OUTCNT) = Val(Dr3("tb1_H09103")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(Dr3("tb2_H13103")).ToString("#,0")
                    CHERRW(287, OUTCNT) = IIf(Dr3("tb1_H09103") >= Dr3("tb2_H13103"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4133"
                    CHERRW(121, OUTCNT) = Val(Dr3("tb1_H09104")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(Dr3("tb2_H13104")).ToString("#,0")
                    CHERRW(289, OUTCNT) = IIf(Dr3("tb1_H09104") >= Dr3("tb2_H13104"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F4141"
                    CHERRW(129, OUTCNT) = Val(Dr3("tb1_H09201")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(Dr3("tb2_H13201")).ToString("#,0")
                    CHERRW(297, OUTCNT) = IIf(Dr3("tb1_H09201") >= Dr3("tb2_H13201"), "○", "×")

                    ' The groups at 46, 50 and 54 compare two 様式22HF42 columns, H112xx against
                    ' H152xx, rather than a 様式22HF4 column against 様式22HF42.
                    CHERRW(46, OUTCNT) = "K1F4142"
                    CHERRW(130, OUTCNT) = Val(Dr3("tb2_H11201")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(Dr3("tb2_H15201")).ToString("#,0")
                    CHERRW(298, OUTCNT) = IIf(Dr3("tb2_H11201") >= Dr3("tb2_H15201"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F4145"
                    CHERRW(133, OUTCNT) = Val(Dr3("tb1_H09202")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(Dr3("tb2_H13202")).ToString("#,0")
                    CHERRW(301, OUTCNT) = IIf(Dr3("tb1_H09202") >= Dr3("tb2_H13202"), "○", "×")

                    CHERRW(50, OUTCNT) = "K1F4146"
                    CHERRW(134, OUTCNT) = Val(Dr3("tb2_H11202")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(Dr3("tb2_H15202")).ToString("#,0")
                    CHERRW(302, OUTCNT) = IIf(Dr3("tb2_H11202") >= Dr3("tb2_H15202"), "○", "×")

                    CHERRW(53, OUTCNT) = "K1F4149"
                    CHERRW(137, OUTCNT) = Val(Dr3("tb1_H09203")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(Dr3("tb2_H13203")).ToString("#,0")
                    CHERRW(305, OUTCNT) = IIf(Dr3("tb1_H09203") >= Dr3("tb2_H13203"), "○", "×")

                    CHERRW(54, OUTCNT) = "K1F4150"
                    CHERRW(138, OUTCNT) = Val(Dr3("tb2_H11203")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(Dr3("tb2_H15203")).ToString("#,0")
                    CHERRW(306, OUTCNT) = IIf(Dr3("tb2_H11203") >= Dr3("tb2_H15203"), "○", "×")

                Loop

            End If

            Dr3.Dispose()
            Dr3 = Nothing

        Catch ex As Exception
            Throw New Exception("基022F4CHK3 " & ex.Message, ex)
        Finally
            If Not Dr3 Is Nothing Then
                Dr3.Dispose()
            End If
        End Try

        ' True is returned for every run that does not throw, whether or not any row matched.
        Return True

    End Function

End Class
