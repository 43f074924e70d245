' Adds two data checks to the shared ClsCheck class, each reading one form's rows from the
' database and appending one result row per record to the shared CHERRW grid while incrementing
' OUTCNT. Each check builds a SQL string from gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and the g選択
' mode, runs it through dbj.ExecuteSql2 and walks the reader once. Within a result row, item code,
' first value, second value and ○/× mark sit 84 columns apart, so later code can read them at
' fixed offsets. Because both methods append to the same grid, calling them in sequence stacks
' their rows after whatever is already there.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Web

Partial Public Class ClsCheck

    '----------------------------------------

    'エラーデータ

#Region "基024F系チェック"
    '***********************************************************************************************
    '*  処 理 名：基024F2続チェック
    '*  Ａ Ｉ Ｆ  Ｉ Ｎ
    '*    ARG1  IN   g選択----> 0:単独処理 1:バッチ処理
    '*
    '***********************************************************************************************
    Public Function 基024F2続CHK(ByVal g選択 As Integer) As Boolean

        ' The reader is declared outside the Try so that the Finally block can still reach it and
        ' dispose it when an exception occurs.
        Dim READDR As OdbcDataReader = Nothing
        Dim W_SQL As String = ""

        W_SQL = "SELECT "
        W_SQL += " tb1.年度 As tb1_年度"
        W_SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        W_SQL += ", tb1.保険者番号 As tb1_保険者番号"
        W_SQL += ", tb1.H001 As tb1_H001"
        W_SQL += " FROM 様式24HF02N As tb1 "
        ' g選択 is pasted into the SQL as a literal, so the condition is settled by the database
        ' itself. With g選択=0 the text becomes "(0=0 AND 保険者番号=...) OR (0=1 AND ...)", which keeps
        ' only the current insurer. With 1 it keeps every insurer in the prefecture whose 保険者マスタ
        ' SEL is 1. Any other value matches no rows.
        W_SQL = W_SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F2続CHK = False

        Try
            READDR = dbj.ExecuteSql2(W_SQL)
            ' On an empty result nothing is appended, OUTCNT is unchanged, and the method still
            ' returns True.
            If READDR.HasRows = True Then
                Do Until READDR.Read <> True                        'データの読み込み
                    Dim gyymm As Date
                    ' With Option Strict Off this is a late-bound conversion of 年度. A value that
                    ' cannot become a Date throws here, and the Catch block rewraps it.
                    gyymm = CType(READDR.Item("tb1_年度"), Date)

                    '読込カウント
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension. Each new record therefore
                    ' widens the grid by one column while the first dimension stays at 0–400. For
                    ' example, OUTCNT going from 5 to 6 reshapes the grid to (400, 6) and keeps
                    ' columns 0–5 intact.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = READDR.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = READDR.Item("tb1_都道府県番号")

                    CHERRW(dc.保険者番号, OUTCNT) = READDR.Item("tb1_保険者番号")
                    ' Pattern number 22 together with the form name tags every row this check
                    ' produces, which tells its rows apart from those of 基024F4CHK3 (pattern 23).
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 22
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その2)続"
                    CHERRW(5, OUTCNT) = "K1F2001"
                    ' Val turns the field into a Double, and "#,0" adds group separators with no
                    ' decimals. For example, 12345 is shown as "12,345".
                    CHERRW(89, OUTCNT) = Val(READDR.Item("tb1_H001")).ToString("#,0")
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' The mark is ○ only when H001 equals 1 or 2; a value of 3 gives ×. The
                    ' comparison is late-bound on the raw field value, not on the formatted text
                    ' stored at column 89.
                    CHERRW(257, OUTCNT) = If(READDR.Item("tb1_H001") = 1 Or READDR.Item("tb1_H001") = 2, "○", "×")
                Loop
            End If                  'データの読込
            ' Disposing and then setting the reader to Nothing on the normal path stops the
            ' Finally block from disposing it a second time.
            READDR.Dispose()        'READERオブジェクトを閉じる
            READDR = Nothing
        Catch ex As Exception
            ' The method name is prefixed to the message so the caller can tell which check
            ' failed. The original exception is kept as InnerException.
            Throw New Exception("基024F2続CHK " & ex.Message, ex)
        Finally
            ' This disposal only matters when an exception skipped the normal Dispose above.
            If READDR IsNot Nothing Then READDR.Dispose()
        End Try

        ' Success is always reported as True. A failure reaches the caller only as the exception
        ' thrown in the Catch block.
        Return True

    End Function
    '***********************************************************************************************
    '*  処 理 名：基024F4CHK3
    '*  Ａ Ｉ Ｆ  Ｉ Ｎ
    '*    ARG1  IN   g選択----> 0:単独処理 1:バッチ処理
    '*
    '***********************************************************************************************
    Public Function 基024F4CHK3(ByVal g選択 As Integer) As Boolean

        Dim READDR As OdbcDataReader = Nothing
        Dim W_SQL As String = ""

        W_SQL = "SELECT "
        W_SQL += " tb1.年度 As tb1_年度"
        W_SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        W_SQL += ", tb1.保険者番号 As tb1_保険者番号"
        W_SQL += ", tb1.H09802 As tb1_H09802"
        W_SQL += ", tb1.H09803 As tb1_H09803"
        W_SQL += ", tb1.H09804 As tb1_H09804"
        W_SQL += ", tb1.H09101 As tb1_H09101"
        W_SQL += ", tb1.H09102 As tb1_H09102"
        W_SQL += ", tb1.H09103 As tb1_H09103"
        W_SQL += ", tb1.H09104 As tb1_H09104"
        W_SQL += ", tb1.H09201 As tb1_H09201"
        W_SQL += ", tb1.H09202 As tb1_H09202"
        W_SQL += ", tb1.H09203 As tb1_H09203"
        W_SQL += ", tb2.H13801 As tb2_H13801"
        W_SQL += ", tb2.H15801 As tb2_H15801"
        W_SQL += ", tb2.H11802 As tb2_H11802"
        W_SQL += ", tb2.H13802 As tb2_H13802"
        W_SQL += ", tb2.H15802 As tb2_H15802"
        W_SQL += ", tb2.H11803 As tb2_H11803"
        W_SQL += ", tb2.H13803 As tb2_H13803"
        W_SQL += ", tb2.H15803 As tb2_H15803"
        W_SQL += ", tb2.H11804 As tb2_H11804"
        W_SQL += ", tb2.H13804 As tb2_H13804"
        W_SQL += ", tb2.H15804 As tb2_H15804"
        W_SQL += ", tb2.H13101 As tb2_H13101"
        W_SQL += ", tb2.H13102 As tb2_H13102"
        W_SQL += ", tb2.H13103 As tb2_H13103"
        W_SQL += ", tb2.H13104 As tb2_H13104"
        W_SQL += ", tb2.H13201 As tb2_H13201"
        W_SQL += ", tb2.H11201 As tb2_H11201"
        W_SQL += ", tb2.H15201 As tb2_H15201"
        W_SQL += ", tb2.H13202 As tb2_H13202"
        W_SQL += ", tb2.H11202 As tb2_H11202"
        W_SQL += ", tb2.H15202 As tb2_H15202"
        W_SQL += ", tb2.H13203 As tb2_H13203"
        W_SQL += ", tb2.H11203 As tb2_H11203"
        W_SQL += ", tb2.H15203 As tb2_H15203"
        W_SQL += " FROM 様式24HF04 As tb1 "
        W_SQL += " INNER JOIN 様式24HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' Because of the INNER JOIN, an insurer missing from either 様式24HF04 or 様式24HF042 produces
        ' no result row. The g選択 filter works the same way as in 基024F2続CHK.
        W_SQL = W_SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4CHK3 = False

        Try
            READDR = dbj.ExecuteSql2(W_SQL)
            If READDR.HasRows = True Then
                Do Until READDR.Read <> True                        'データの読み込み

                    Dim gyymm As Date
                    gyymm = CType(READDR.Item("tb1_年度"), Date)
                    '読込カウント
                    OUTCNT = OUTCNT + 1
                    ' The grid is grown the same way as in 基024F2続CHK, so both checks share one
                    ' growing column index.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = READDR.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = READDR.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = READDR.Item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 23
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)"
                    ' Each line fills one item group at offsets n, n+84, n+168 and n+252. Here the
                    ' tb1 value must be at least the matching tb2 value: 120 against 100 gives ○,
                    ' and 90 against 100 gives ×.
                    CHERRW(31, OUTCNT) = "K1F4127":      CHERRW(115, OUTCNT) = Val(READDR.Item("tb1_H09101")).ToString("#,0") : CHERRW(199, OUTCNT) = Val(READDR.Item("tb2_H13101")).ToString("#,0") : CHERRW(283, OUTCNT) = If(READDR.Item("tb1_H09101") >= READDR.Item("tb2_H13101"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4129":      CHERRW(117, OUTCNT) = Val(READDR.Item("tb1_H09102")).ToString("#,0") : CHERRW(201, OUTCNT) = Val(READDR.Item("tb2_H13102")).ToString("#,0") : CHERRW(285, OUTCNT) = If(READDR.Item("tb1_H09102") >= READDR.Item("tb2_H13102"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4131":      CHERRW(119, OUTCNT) = Val(READDR.Item("tb1_H09103")).ToString("#,0") : CHERRW(203, OUTCNT) = Val(READDR.Item("tb2_H13103")).ToString("#,0") : CHERRW(287, OUTCNT) = If(READDR.Item("tb1_H09103") >= READDR.Item("tb2_H13103"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4133":      CHERRW(121, OUTCNT) = Val(READDR.Item("tb1_H09104")).ToString("#,0") : CHERRW(205, OUTCNT) = Val(READDR.Item("tb2_H13104")).ToString("#,0") : CHERRW(289, OUTCNT) = If(READDR.Item("tb1_H09104") >= READDR.Item("tb2_H13104"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F4141":      CHERRW(129, OUTCNT) = Val(READDR.Item("tb1_H09201")).ToString("#,0") : CHERRW(213, OUTCNT) = Val(READDR.Item("tb2_H13201")).ToString("#,0") : CHERRW(297, OUTCNT) = If(READDR.Item("tb1_H09201") >= READDR.Item("tb2_H13201"), "○", "×")
                    ' Unlike the tb1-against-tb2 lines, this line and the ones at 50/134 and
                    ' 54/138 compare two tb2 columns, H112xx against H152xx, using the same ≥
                    ' rule.
                    CHERRW(46, OUTCNT) = "K1F4142":      CHERRW(130, OUTCNT) = Val(READDR.Item("tb2_H11201")).ToString("#,0") : CHERRW(214, OUTCNT) = Val(READDR.Item("tb2_H15201")).ToString("#,0") : CHERRW(298, OUTCNT) = If(READDR.Item("tb2_H11201") >= READDR.Item("tb2_H15201"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4145":      CHERRW(133, OUTCNT) = Val(READDR.Item("tb1_H09202")).ToString("#,0") : CHERRW(217, OUTCNT) = Val(READDR.Item("tb2_H13202")).ToString("#,0") : CHERRW(301, OUTCNT) = If(READDR.Item("tb1_H09202") >= READDR.Item("tb2_H13202"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4146":      CHERRW(134, OUTCNT) = Val(READDR.Item("tb2_H11202")).ToString("#,0") : CHERRW(218, OUTCNT) = Val(READDR.Item("tb2_H15202")).ToString("#,0") : CHERRW(302, OUTCNT) = If(READDR.Item("tb2_H11202") >= READDR.Item("tb2_H15202"), "○", "×")
                    CHERRW(53, OUTCNT) = "K1F4149":      CHERRW(137, OUTCNT) = Val(READDR.Item("tb1_H09203")).ToString("#,0") : CHERRW(221, OUTCNT) = Val(READDR.Item("tb2_H13203")).ToString("#,0") : CHERRW(305, OUTCNT) = If(READDR.Item("tb1_H09203") >= READDR.Item("tb2_H13203"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F4150":      CHERRW(138, OUTCNT) = Val(READDR.Item("tb2_H11203")).ToString("#,0") : CHERRW(222, OUTCNT) = Val(READDR.Item("tb2_H15203")).ToString("#,0") : CHERRW(306, OUTCNT) = If(READDR.Item("tb2_H11203") >= READDR.Item("tb2_H15203"), "○", "×")
                Loop
            End If                  'データの読込
            READDR.Dispose()        'READERオブジェクトを閉じる
            READDR = Nothing
        Catch ex As Exception
            Throw New Exception("基024F4CHK3 " & ex.Message, ex)
        Finally
            If READDR IsNot Nothing Then READDR.Dispose()
        End Try

        ' The return value is always True here as well, so callers must rely on exceptions to
        ' detect failures.
        Return True

    End Function
#End Region
End Class
