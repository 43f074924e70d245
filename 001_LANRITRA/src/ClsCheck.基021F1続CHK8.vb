' Cross-checks figures of the 様式2-1附表 tables for the chosen year, prefecture and insurer or
' insurers, adding one result row per matching database record to the shared two-dimensional array
' CHERRW and advancing the shared counter OUTCNT. Each function builds a SELECT from the globals
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ plus its g選択 argument, and runs it through
' dbj.ExecuteSql2. It then copies the key columns, a pattern number and a form name into the new
' row. For each checked item, a row stores an item code at column n, the two compared figures at
' n+84 and n+168, and a ○ or × mark at n+252. The functions can be called in any order, because
' every call appends its rows after those already in CHERRW.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Math

Partial Public Class ClsCheck

#Region "様式2-1附表(その1)・(その2)続"
    '-------------------------------------------------------------------------------
    ' チェック処理　基21F1続CHK8
    '-------------------------------------------------------------------------------
    Public Function 基021F1続CHK8(ByVal g選択 As Integer) As Boolean
        Dim RS1 As OdbcDataReader = Nothing
        Dim wSql As String = ""
 
        'SQL文格納
        wSql = "SELECT "
        ' The tb1_ and tb2_ aliases keep column names unique across the joined tables, and they
        ' are the exact names later read with RS1.Item.
        wSql = wSql & " tb1.年度 As tb1_年度"
        wSql = wSql & ", tb1.都道府県番号 As tb1_都道府県番号"
        wSql = wSql & ", tb1.保険者番号 As tb1_保険者番号"

        ' Each H018xx and H019xx column of 様式21HF1N is compared in the loop below with the H058xx
        ' or H059xx column of 様式21HF12N that has the same suffix.
        wSql = wSql & ", tb1.H01801 As tb1_H01801"
        wSql = wSql & ", tb1.H01802 As tb1_H01802"
        wSql = wSql & ", tb1.H01803 As tb1_H01803"
        wSql = wSql & ", tb1.H01804 As tb1_H01804"
        wSql = wSql & ", tb1.H01901 As tb1_H01901"
        wSql = wSql & ", tb1.H01902 As tb1_H01902"
        wSql = wSql & ", tb1.H01903 As tb1_H01903"
        wSql = wSql & ", tb1.H01904 As tb1_H01904"

        wSql = wSql & ", tb2.H05801 As tb2_H05801"
        wSql = wSql & ", tb2.H05802 As tb2_H05802"
        wSql = wSql & ", tb2.H05803 As tb2_H05803"
        wSql = wSql & ", tb2.H05804 As tb2_H05804"
        wSql = wSql & ", tb2.H05901 As tb2_H05901"
        wSql = wSql & ", tb2.H05902 As tb2_H05902"
        wSql = wSql & ", tb2.H05903 As tb2_H05903"
        wSql = wSql & ", tb2.H05904 As tb2_H05904"
        wSql = wSql & " FROM 様式21HF1N As tb1 "
        ' The INNER JOIN on year, prefecture and insurer number means an insurer is checked only
        ' when it has a row in both tables; a row missing from either table produces no result
        ' row.
        wSql = wSql & " INNER JOIN 様式21HF12N As tb2 On "
        wSql = wSql & "tb1.年度 =  tb2.年度 AND "
        wSql = wSql & "tb1.都道府県番号 =  tb2.都道府県番号 AND "
        wSql = wSql & "tb1.保険者番号 =  tb2.保険者番号"
        ' The year is embedded as a quoted string literal, while the prefecture and insurer
        ' numbers are embedded unquoted as numbers.
        wSql = wSql & " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        wSql = wSql & " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' g選択 is pasted into the SQL as a literal, so the database chooses the mode. With 0 the
        ' clause becomes "(0=0 AND tb1.保険者番号=...)", which limits rows to the current insurer. With
        ' 1 it becomes "(1=1 AND (select SEL ...)=1)", which takes every insurer of the prefecture
        ' whose SEL flag is 1. Any other value makes both branches false and returns no rows.
        wSql = wSql & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        ' The scalar subquery finds the master row by prefecture (TCD) and insurer (HCD). An
        ' insurer with no master row yields NULL, which never equals 1, so that insurer is
        ' excluded.
        wSql = wSql & "OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1続CHK8 = False
        ' The function returns True once the loop finishes; any failure is rethrown, so callers
        ' see errors as exceptions rather than as a False result.
        Try
            RS1 = dbj.ExecuteSql2(wSql)
            ' With no rows, nothing is appended and OUTCNT stays unchanged.
            If RS1.HasRows Then    '1行以上ある場合
                While RS1.Read()
                    ' Converting the year to Date throws if the value cannot be read as a date.
                    ' This happens before OUTCNT is advanced, so no row is created for that record
                    ' and the Catch reports the error with the function name.
                    Dim w年度 As Date = CType(RS1.Item("tb1_年度"), Date)
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only resize the last dimension, so records are indexed by
                    ' the second subscript while the first stays fixed at 0 to 400. Each record
                    ' adds one row and keeps the rows written earlier by this check and by other
                    ' checks.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS1.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = RS1.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = RS1.Item("tb1_保険者番号")
                    ' Pattern 2 marks rows from the 附表(その1)続 checks; 基021F2CHK writes 3 instead.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"
                    CHERRW(6, OUTCNT) = "K1F1352"
                    ' Val turns the field into a Double, and "#,0" formats it with group
                    ' separators and no decimals, so 1234567 becomes "1,234,567" and 12.6 becomes
                    ' "13".
                    CHERRW(90, OUTCNT) = (Val(RS1.Item("tb1_H01801"))).ToString("#,0")
                    CHERRW(174, OUTCNT) = (Val(RS1.Item("tb2_H05801"))).ToString("#,0")
                    ' The mark compares the raw field values, not the formatted strings. For
                    ' example, H01801 = 1500 against H05801 = 1200 gives "○", equal values also
                    ' give "○", and 1100 against 1200 gives "×".
                    CHERRW(258, OUTCNT) = If(RS1.Item("tb1_H01801") >= RS1.Item("tb2_H05801"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F1354"
                    CHERRW(92, OUTCNT) = (Val(RS1.Item("tb1_H01802"))).ToString("#,0")
                    CHERRW(176, OUTCNT) = (Val(RS1.Item("tb2_H05802"))).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(RS1.Item("tb1_H01802") >= RS1.Item("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1356"
                    CHERRW(94, OUTCNT) = (Val(RS1.Item("tb1_H01803"))).ToString("#,0")
                    CHERRW(178, OUTCNT) = (Val(RS1.Item("tb2_H05803"))).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(RS1.Item("tb1_H01803") >= RS1.Item("tb2_H05803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1358"
                    CHERRW(96, OUTCNT) = (Val(RS1.Item("tb1_H01804"))).ToString("#,0")
                    CHERRW(180, OUTCNT) = (Val(RS1.Item("tb2_H05804"))).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(RS1.Item("tb1_H01804") >= RS1.Item("tb2_H05804"), "○", "×")

                    ' The next four items use slots 20 to 26, with their values at 104–110 and
                    ' 188–194 and their marks at 272–278, keeping the same +84/+168/+252 layout.
                    CHERRW(20, OUTCNT) = "K1F1366"
                    CHERRW(104, OUTCNT) = (Val(RS1.Item("tb1_H01901"))).ToString("#,0")
                    CHERRW(188, OUTCNT) = (Val(RS1.Item("tb2_H05901"))).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(RS1.Item("tb1_H01901") >= RS1.Item("tb2_H05901"), "○", "×")
                    CHERRW(22, OUTCNT) = "K1F1368"
                    CHERRW(106, OUTCNT) = (Val(RS1.Item("tb1_H01902"))).ToString("#,0")
                    CHERRW(190, OUTCNT) = (Val(RS1.Item("tb2_H05902"))).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(RS1.Item("tb1_H01902") >= RS1.Item("tb2_H05902"), "○", "×")
                    CHERRW(24, OUTCNT) = "K1F1370"
                    CHERRW(108, OUTCNT) = (Val(RS1.Item("tb1_H01903"))).ToString("#,0")
                    CHERRW(192, OUTCNT) = (Val(RS1.Item("tb2_H05903"))).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(RS1.Item("tb1_H01903") >= RS1.Item("tb2_H05903"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1372"
                    CHERRW(110, OUTCNT) = (Val(RS1.Item("tb1_H01904"))).ToString("#,0")
                    CHERRW(194, OUTCNT) = (Val(RS1.Item("tb2_H05904"))).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(RS1.Item("tb1_H01904") >= RS1.Item("tb2_H05904"), "○", "×")
                End While
            End If
            ' Setting RS1 to Nothing after disposing it stops the Finally block from disposing the
            ' reader a second time on the normal path.
            RS1.Dispose()
            RS1 = Nothing
            ' Exit Try leaves the block, but the Finally block still runs.
            Exit Try
        Catch ex As Exception
            ' Wrapping the exception puts the function name at the start of the message, so the
            ' failing check can be identified, and keeps the original exception as InnerException.
            Throw New Exception("基021F1続CHK8 " & ex.Message, ex)
        Finally
            ' This matters on the error path, when Read, a column lookup or a conversion has
            ' thrown, so the reader is still closed.
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
        Return True
    End Function
    '-------------------------------------------------------------------------------
    ' チェック処理　基21F1続CHK9
    '-------------------------------------------------------------------------------
    Public Function 基021F1続CHK9(ByVal g選択 As Integer) As Boolean
        Dim RS1 As OdbcDataReader = Nothing
        Dim wSql As String = ""

        'SQL文格納
        wSql = "SELECT "
        wSql = wSql & " tb1.年度 As tb1_年度"
        wSql = wSql & ", tb1.都道府県番号 As tb1_都道府県番号"
        wSql = wSql & ", tb1.保険者番号 As tb1_保険者番号"

        ' Both figures of each pair come from 様式21HF13N: each H093xx, H094xx and H095xx column is
        ' compared with the H113xx, H114xx or H115xx column that has the same suffix, and tb1
        ' supplies only the key columns.
        wSql = wSql & ", tb2.H09301 As tb2_H09301"
        wSql = wSql & ", tb2.H11301 As tb2_H11301"
        wSql = wSql & ", tb2.H09302 As tb2_H09302"
        wSql = wSql & ", tb2.H11302 As tb2_H11302"
        wSql = wSql & ", tb2.H09303 As tb2_H09303"
        wSql = wSql & ", tb2.H11303 As tb2_H11303"
        wSql = wSql & ", tb2.H09304 As tb2_H09304"
        wSql = wSql & ", tb2.H11304 As tb2_H11304"
        wSql = wSql & ", tb2.H09401 As tb2_H09401"
        wSql = wSql & ", tb2.H11401 As tb2_H11401"
        wSql = wSql & ", tb2.H09402 As tb2_H09402"
        wSql = wSql & ", tb2.H11402 As tb2_H11402"
        wSql = wSql & ", tb2.H09403 As tb2_H09403"
        wSql = wSql & ", tb2.H11403 As tb2_H11403"
        wSql = wSql & ", tb2.H09404 As tb2_H09404"
        wSql = wSql & ", tb2.H11404 As tb2_H11404"

        wSql = wSql & ", tb2.H09501 As tb2_H09501"
        wSql = wSql & ", tb2.H11501 As tb2_H11501"
        wSql = wSql & ", tb2.H09502 As tb2_H09502"
        wSql = wSql & ", tb2.H11502 As tb2_H11502"
        wSql = wSql & ", tb2.H09503 As tb2_H09503"
        wSql = wSql & ", tb2.H11503 As tb2_H11503"
        wSql = wSql & ", tb2.H09504 As tb2_H09504"
        wSql = wSql & ", tb2.H11504 As tb2_H11504"
        wSql = wSql & " FROM 様式21HF1N As tb1 "
        ' Joining to 様式21HF1N limits the check to insurers that also have a 様式21HF1N row for the
        ' same year and prefecture.
        wSql = wSql & " INNER JOIN 様式21HF13N As tb2 On "
        wSql = wSql & "tb1.年度 =  tb2.年度 AND "
        wSql = wSql & "tb1.都道府県番号 =  tb2.都道府県番号 AND "
        wSql = wSql & "tb1.保険者番号 =  tb2.保険者番号"

        wSql = wSql & " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        wSql = wSql & " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' The mode selection works as in 基021F1続CHK8: 0 checks only the current insurer, and 1
        ' checks every insurer flagged SEL=1 in 保険者マスタ.
        wSql = wSql & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        wSql = wSql & "OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1続CHK9 = False
        Try
            RS1 = dbj.ExecuteSql2(wSql)
            If RS1.HasRows Then    '1行以上ある場合
                While RS1.Read()
                    Dim w年度 As Date = CType(RS1.Item("tb1_年度"), Date)
                    OUTCNT = OUTCNT + 1
                    ' Each record adds one row to CHERRW. The form name is the same as in
                    ' 基021F1続CHK8, so rows from the two checks differ only by their item codes and
                    ' slots.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS1.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = RS1.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = RS1.Item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 2
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)続"

                    ' Slots 29 to 51, in steps of two, hold the twelve item codes, with their
                    ' values at +84 and +168 and their marks at +252; for example, 29 maps to 113,
                    ' 197 and 281.
                    CHERRW(29, OUTCNT) = "K1F1404"
                    CHERRW(113, OUTCNT) = (Val(RS1.Item("tb2_H09301"))).ToString("#,0")
                    CHERRW(197, OUTCNT) = (Val(RS1.Item("tb2_H11301"))).ToString("#,0")
                    ' The mark is "○" when H09301 is at least H11301; for example, 80 against 80
                    ' gives "○" and 79 against 80 gives "×".
                    CHERRW(281, OUTCNT) = If(RS1.Item("tb2_H09301") >= RS1.Item("tb2_H11301"), "○", "×")
                    CHERRW(31, OUTCNT) = "K1F1406"
                    CHERRW(115, OUTCNT) = (Val(RS1.Item("tb2_H09302"))).ToString("#,0")
                    CHERRW(199, OUTCNT) = (Val(RS1.Item("tb2_H11302"))).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(RS1.Item("tb2_H09302") >= RS1.Item("tb2_H11302"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F1408"
                    CHERRW(117, OUTCNT) = (Val(RS1.Item("tb2_H09303"))).ToString("#,0")
                    CHERRW(201, OUTCNT) = (Val(RS1.Item("tb2_H11303"))).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(RS1.Item("tb2_H09303") >= RS1.Item("tb2_H11303"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F1410"
                    CHERRW(119, OUTCNT) = (Val(RS1.Item("tb2_H09304"))).ToString("#,0")
                    CHERRW(203, OUTCNT) = (Val(RS1.Item("tb2_H11304"))).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(RS1.Item("tb2_H09304") >= RS1.Item("tb2_H11304"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F1412"
                    CHERRW(121, OUTCNT) = (Val(RS1.Item("tb2_H09401"))).ToString("#,0")
                    CHERRW(205, OUTCNT) = (Val(RS1.Item("tb2_H11401"))).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(RS1.Item("tb2_H09401") >= RS1.Item("tb2_H11401"), "○", "×")
                    CHERRW(39, OUTCNT) = "K1F1414"
                    CHERRW(123, OUTCNT) = (Val(RS1.Item("tb2_H09402"))).ToString("#,0")
                    CHERRW(207, OUTCNT) = (Val(RS1.Item("tb2_H11402"))).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(RS1.Item("tb2_H09402") >= RS1.Item("tb2_H11402"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F1416"
                    CHERRW(125, OUTCNT) = (Val(RS1.Item("tb2_H09403"))).ToString("#,0")
                    CHERRW(209, OUTCNT) = (Val(RS1.Item("tb2_H11403"))).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(RS1.Item("tb2_H09403") >= RS1.Item("tb2_H11403"), "○", "×")
                    CHERRW(43, OUTCNT) = "K1F1418"
                    CHERRW(127, OUTCNT) = (Val(RS1.Item("tb2_H09404"))).ToString("#,0")
                    CHERRW(211, OUTCNT) = (Val(RS1.Item("tb2_H11404"))).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(RS1.Item("tb2_H09404") >= RS1.Item("tb2_H11404"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F1420"
                    CHERRW(129, OUTCNT) = (Val(RS1.Item("tb2_H09501"))).ToString("#,0")
                    CHERRW(213, OUTCNT) = (Val(RS1.Item("tb2_H11501"))).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(RS1.Item("tb2_H09501") >= RS1.Item("tb2_H11501"), "○", "×")
                    CHERRW(47, OUTCNT) = "K1F1422"
                    CHERRW(131, OUTCNT) = (Val(RS1.Item("tb2_H09502"))).ToString("#,0")
                    CHERRW(215, OUTCNT) = (Val(RS1.Item("tb2_H11502"))).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(RS1.Item("tb2_H09502") >= RS1.Item("tb2_H11502"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F1424"
                    CHERRW(133, OUTCNT) = (Val(RS1.Item("tb2_H09503"))).ToString("#,0")
                    CHERRW(217, OUTCNT) = (Val(RS1.Item("tb2_H11503"))).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(RS1.Item("tb2_H09503") >= RS1.Item("tb2_H11503"), "○", "×")
                    CHERRW(51, OUTCNT) = "K1F1426"
                    CHERRW(135, OUTCNT) = (Val(RS1.Item("tb2_H09504"))).ToString("#,0")
                    CHERRW(219, OUTCNT) = (Val(RS1.Item("tb2_H11504"))).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(RS1.Item("tb2_H09504") >= RS1.Item("tb2_H11504"), "○", "×")
                End While
            End If
            ' The reader is disposed in the same order as in 基021F1続CHK8, so Finally does not
            ' dispose it again on success.
            RS1.Dispose()
            RS1 = Nothing
            Exit Try
        Catch ex As Exception
            Throw New Exception("基021F1続CHK9 " & ex.Message, ex)
        Finally
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
        Return True
    End Function


    '-------------------------------------------------------------------------------
    ' チェック処理　基21F2CHK　 【様式２−１附表(その２)】
    '-------------------------------------------------------------------------------
    Public Function 基021F2CHK(ByVal g選択 As Integer) As Boolean
        Dim RS1 As OdbcDataReader = Nothing
        Dim wSql As String = ""

        'SQL文格納
        wSql = "SELECT "
        wSql = wSql & " tb1.年度 As tb1_年度"
        wSql = wSql & ", tb1.都道府県番号 As tb1_都道府県番号"
        wSql = wSql & ", tb1.保険者番号 As tb1_保険者番号"
        ' Only the H001 column of 様式21HF2 is read, with no join, so every selected insurer that
        ' has a 様式21HF2 row gets exactly one result row.
        wSql = wSql & ", tb1.H001 As tb1_H001"
        wSql = wSql & " FROM 様式21HF2 As tb1 "

        wSql = wSql & " where tb1.年度='" & gﾈﾝﾄﾞ & "'"
        wSql = wSql & " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' The mode selection matches the other checks: 0 checks the current insurer only, and 1
        ' checks insurers flagged SEL=1 in the master table.
        wSql = wSql & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        wSql = wSql & "OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F2CHK = False
        Try
            RS1 = dbj.ExecuteSql2(wSql)
            If RS1.HasRows Then    '1行以上ある場合
                While RS1.Read()
                    Dim w年度 As Date = CType(RS1.Item("tb1_年度"), Date)
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS1.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = RS1.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = RS1.Item("tb1_保険者番号")
                    ' Pattern 3 sets these rows apart from the pattern-2 rows written by the 続
                    ' checks.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 3
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その2)"
                    ' There is a single item per record: the code at slot 5, the value at 89, the
                    ' expected text at 173 and the mark at 257.
                    CHERRW(5, OUTCNT) = "K1F2001"
                    CHERRW(89, OUTCNT) = (Val(RS1.Item("tb1_H001"))).ToString("#,0")
                    ' Column 173 holds the text of the allowed values instead of a second figure
                    ' to compare against.
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' The check passes only when H001 is exactly 1 or 2, so 2 gives "○" while 0 or
                    ' 3 gives "×"; Or evaluates both comparisons.
                    CHERRW(257, OUTCNT) = If(RS1.Item("tb1_H001") = 1 Or RS1.Item("tb1_H001") = 2, "○", "×")
                End While
            End If
            RS1.Dispose()
            RS1 = Nothing
            Exit Try
        Catch ex As Exception
            Throw New Exception("基021F2CHK " & ex.Message, ex)
        Finally
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
        ' True means every row was appended; whether each check passed or failed is recorded in
        ' the ○/× marks, not in the return value.
        Return True
    End Function
#End Region

End Class
