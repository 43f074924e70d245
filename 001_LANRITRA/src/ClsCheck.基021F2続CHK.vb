' Runs value checks on rows of the 様式21 tables and appends one result row per matching insurer
' record to the shared grid CHERRW, with OUTCNT as the row counter. Each method builds a query
' filtered by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and an insurer selection, reads it through dbj.ExecuteSql2,
' then writes key columns, a pattern number, a form label and, per check item, a code, the
' compared values and a ○/× verdict. CHERRW and OUTCNT only grow, so calling several check methods
' in turn accumulates all their rows into one grid.
Partial Public Class ClsCheck

    Public Function 基021F2続CHK(g選択 As Integer) As Boolean
        Dim rtn As Boolean
        Dim cmd1 As System.Data.Odbc.OdbcDataReader = Nothing

        Dim sql As String = ""
        sql = "SELECT "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ", tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ", tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ", tb1.H001 As tb1_H001"
        sql = sql & " FROM 様式21HF2N As tb1 "
        ' When g選択 is 0 only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is read; when it is 1 every insurer of the
        ' prefecture whose 保険者マスタ row has SEL=1 is read. Any other value makes both branches
        ' false, so no rows come back and nothing is appended.
        sql = sql & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        rtn = False

        Try
            cmd1 = dbj.ExecuteSql2(sql)
            If cmd1.HasRows = True Then
                While cmd1.Read
                    Dim w年度 As Date = cmd1("tb1_年度")

                    ' OUTCNT is advanced before the resize so the new row is always the last slot.
                    ' ReDim Preserve can only grow the last dimension, which is why rows use the
                    ' second index and the column bound stays fixed at 400.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = cmd1("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cmd1("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cmd1("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 4
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その2)続"
                    ' Each check item uses four columns spaced 84 apart: its code at n, the value
                    ' at n+84, the expected text at n+168 and the verdict at n+252, here 5, 89,
                    ' 173 and 257.
                    CHERRW(5, OUTCNT) = "K1F2001"
                    ' Val reads the leading number of the field, and "#,0" adds thousands
                    ' separators, so 1234 is shown as 1,234.
                    CHERRW(89, OUTCNT) = Val(cmd1("tb1_H001")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' Passes only when H001 is exactly 1 or 2; a value of 0 or 3 gives ×.
                    CHERRW(257, OUTCNT) = If(cmd1("tb1_H001") = 1 Or cmd1("tb1_H001") = 2, "○", "×")
                End While
            End If
            ' Clearing cmd1 after disposing it keeps Finally from disposing it again; on an
            ' exception cmd1 is still set, so Finally releases the reader.
            cmd1.Dispose()
            cmd1 = Nothing
        Catch ex As Exception
            ' The method name is prefixed so the caller can tell which check failed, and the
            ' original exception is kept as the inner exception.
            Throw New Exception("基021F2続CHK " + ex.Message, ex)
        Finally
            If cmd1 IsNot Nothing Then cmd1.Dispose()
        End Try

        ' True is reached only when the query and the loop finished; any failure leaves through
        ' the rethrow instead.
        rtn = True
        Return rtn
    End Function

    Public Function 基021F4CHK3(g選択 As Integer) As Boolean
        Dim rtn As Boolean
        Dim cmd1 As System.Data.Odbc.OdbcDataReader = Nothing

        Dim sql As String = ""
        sql = "SELECT "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ", tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ", tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ", tb1.H09802 As tb1_H09802"
        sql = sql & ", tb1.H09803 As tb1_H09803"
        sql = sql & ", tb1.H09804 As tb1_H09804"
        sql = sql & ", tb1.H09101 As tb1_H09101"
        sql = sql & ", tb1.H09102 As tb1_H09102"
        sql = sql & ", tb1.H09103 As tb1_H09103"
        sql = sql & ", tb1.H09104 As tb1_H09104"
        sql = sql & ", tb1.H09201 As tb1_H09201"
        sql = sql & ", tb1.H09202 As tb1_H09202"
        sql = sql & ", tb1.H09203 As tb1_H09203"
        sql = sql & ", tb2.H13801 As tb2_H13801"
        sql = sql & ", tb2.H15801 As tb2_H15801"
        sql = sql & ", tb2.H11802 As tb2_H11802"
        sql = sql & ", tb2.H13802 As tb2_H13802"
        sql = sql & ", tb2.H15802 As tb2_H15802"
        sql = sql & ", tb2.H11803 As tb2_H11803"
        sql = sql & ", tb2.H13803 As tb2_H13803"
        sql = sql & ", tb2.H15803 As tb2_H15803"
        sql = sql & ", tb2.H11804 As tb2_H11804"
        sql = sql & ", tb2.H13804 As tb2_H13804"
        sql = sql & ", tb2.H15804 As tb2_H15804"
        sql = sql & ", tb2.H13101 As tb2_H13101"
        sql = sql & ", tb2.H13102 As tb2_H13102"
        sql = sql & ", tb2.H13103 As tb2_H13103"
        sql = sql & ", tb2.H13104 As tb2_H13104"
        sql = sql & ", tb2.H13201 As tb2_H13201"
        sql = sql & ", tb2.H11201 As tb2_H11201"
        sql = sql & ", tb2.H15201 As tb2_H15201"
        sql = sql & ", tb2.H13202 As tb2_H13202"
        sql = sql & ", tb2.H11202 As tb2_H11202"
        sql = sql & ", tb2.H15202 As tb2_H15202"
        sql = sql & ", tb2.H13203 As tb2_H13203"
        sql = sql & ", tb2.H11203 As tb2_H11203"
        sql = sql & ", tb2.H15203 As tb2_H15203"
        sql = sql & " FROM 様式21HF4 As tb1 "
        ' The inner join keeps only insurers that have rows in both 様式21HF4 and 様式21HF42 for the
        ' same year and prefecture, so an insurer missing from either table yields no result row.
        sql = sql & " INNER JOIN 様式21HF42 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' Same insurer selection as 基021F2続CHK.
        sql = sql & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        rtn = False

        Try
            cmd1 = dbj.ExecuteSql2(sql)
            If cmd1.HasRows = True Then
                While cmd1.Read
                    Dim w年度 As Date = cmd1("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = cmd1("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = cmd1("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = cmd1("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 5
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)"

                    ' Same four-column layout with the 84 offset: K1F4127 uses columns 31, 115,
                    ' 199 and 283. Each item passes when its first value is at least its second.
                    CHERRW(31, OUTCNT) = "K1F4127"
                    CHERRW(115, OUTCNT) = Val(cmd1("tb1_H09101")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(cmd1("tb2_H13101")).ToString("#,0")
                    ' For example H09101=120 and H13101=100 show 120 and 100 and give ○, while 90
                    ' against 100 gives ×.
                    CHERRW(283, OUTCNT) = If(cmd1("tb1_H09101") >= cmd1("tb2_H13101"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4129"
                    CHERRW(117, OUTCNT) = Val(cmd1("tb1_H09102")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(cmd1("tb2_H13102")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(cmd1("tb1_H09102") >= cmd1("tb2_H13102"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4131"
                    CHERRW(119, OUTCNT) = Val(cmd1("tb1_H09103")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(cmd1("tb2_H13103")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(cmd1("tb1_H09103") >= cmd1("tb2_H13103"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4133"
                    CHERRW(121, OUTCNT) = Val(cmd1("tb1_H09104")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(cmd1("tb2_H13104")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(cmd1("tb1_H09104") >= cmd1("tb2_H13104"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F4141"
                    CHERRW(129, OUTCNT) = Val(cmd1("tb1_H09201")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(cmd1("tb2_H13201")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(cmd1("tb1_H09201") >= cmd1("tb2_H13201"), "○", "×")
                    ' This item, like K1F4146 and K1F4150, compares two fields of 様式21HF42, H11xxx
                    ' against H15xxx, rather than a 様式21HF4 field against a 様式21HF42 field.
                    CHERRW(46, OUTCNT) = "K1F4142"
                    CHERRW(130, OUTCNT) = Val(cmd1("tb2_H11201")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(cmd1("tb2_H15201")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(cmd1("tb2_H11201") >= cmd1("tb2_H15201"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4145"
                    CHERRW(133, OUTCNT) = Val(cmd1("tb1_H09202")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(cmd1("tb2_H13202")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(cmd1("tb1_H09202") >= cmd1("tb2_H13202"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4146"
                    CHERRW(134, OUTCNT) = Val(cmd1("tb2_H11202")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(cmd1("tb2_H15202")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(cmd1("tb2_H11202") >= cmd1("tb2_H15202"), "○", "×")
                    CHERRW(53, OUTCNT) = "K1F4149"
                    CHERRW(137, OUTCNT) = Val(cmd1("tb1_H09203")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(cmd1("tb2_H13203")).ToString("#,0")
                    CHERRW(305, OUTCNT) = If(cmd1("tb1_H09203") >= cmd1("tb2_H13203"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F4150"
                    CHERRW(138, OUTCNT) = Val(cmd1("tb2_H11203")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(cmd1("tb2_H15203")).ToString("#,0")
                    CHERRW(306, OUTCNT) = If(cmd1("tb2_H11203") >= cmd1("tb2_H15203"), "○", "×")
                End While
            End If
            cmd1.Dispose()
            cmd1 = Nothing
        Catch ex As Exception
            Throw New Exception("基021F4CHK3 " + ex.Message, ex)
        Finally
            If cmd1 IsNot Nothing Then cmd1.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function

End Class
