' Runs two cross-table checks on the form 2-2 schedule and appends each result row to the shared
' result grid CHERRW, whose last dimension is counted by OUTCNT. Each method builds a SQL join of
' 様式22HF1 with a second table on year, prefecture number and insurer number, filtered by the
' global year and prefecture. The filter then picks either the one global insurer or every insurer
' whose SEL flag in 保険者マスタ is 1. For each row it writes the key fields, pattern number 7, the form
' name and, per item, a code, two formatted amounts and a ○/× verdict. Rows from earlier checks
' are kept, so the grid grows across calls.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Web.HttpContext
Imports CHKIB.ClsCommon

Partial Public Class ClsCheck

    ''' <summary>
    ''' Compares eight tb1 items (H018xx, H019xx) with their tb2 counterparts from 様式22HF12. Each
    ''' item uses four slots spaced 84 apart: code at n, tb1 value at n+84, tb2 value at n+168 and
    ''' verdict at n+252. For example, 6 gives 90, 174 and 258.
    ''' </summary>
    Public Function 基022F1CHK8(ByVal g選択 As Integer) As Boolean
        Dim r As OdbcDataReader = Nothing
        Dim WSQL As String = ""
        WSQL = "SELECT "
        WSQL = WSQL & " tb1.年度 As tb1_年度"
        WSQL = WSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        WSQL = WSQL & ", tb1.保険者番号 As tb1_保険者番号"
        WSQL = WSQL & ", tb1.H01801 As tb1_H01801"
        WSQL = WSQL & ", tb1.H01802 As tb1_H01802"
        WSQL = WSQL & ", tb1.H01803 As tb1_H01803"
        WSQL = WSQL & ", tb1.H01804 As tb1_H01804"
        WSQL = WSQL & ", tb1.H01901 As tb1_H01901"
        WSQL = WSQL & ", tb1.H01902 As tb1_H01902"
        WSQL = WSQL & ", tb1.H01903 As tb1_H01903"
        WSQL = WSQL & ", tb1.H01904 As tb1_H01904"
        WSQL = WSQL & ", tb2.H05801 As tb2_H05801"
        WSQL = WSQL & ", tb2.H05802 As tb2_H05802"
        WSQL = WSQL & ", tb2.H05803 As tb2_H05803"
        WSQL = WSQL & ", tb2.H05804 As tb2_H05804"
        WSQL = WSQL & ", tb2.H05901 As tb2_H05901"
        WSQL = WSQL & ", tb2.H05902 As tb2_H05902"
        WSQL = WSQL & ", tb2.H05903 As tb2_H05903"
        WSQL = WSQL & ", tb2.H05904 As tb2_H05904"
        WSQL = WSQL & " FROM 様式22HF1 As tb1 "
        WSQL = WSQL & " INNER JOIN 様式22HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is spliced in as a literal, so the SQL reads "0=0" or "1=1" and switches one branch
        ' on. With 0 only the global insurer number matches, and with 1 every insurer flagged
        ' SEL=1 in this prefecture matches. Any other value matches no rows. The year is quoted as
        ' text, while the prefecture and insurer numbers go in unquoted.
        WSQL = WSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F1CHK8 = False
        Try
            ' The executor's result is cast to OdbcDataReader. If that cast or the query fails,
            ' the Catch below wraps the error.
            r = CType(dbj.ExecuteSql2(WSQL), OdbcDataReader)
            ' When no rows match, nothing is appended and OUTCNT is left unchanged.
            If r.HasRows Then
                Do Until Not r.Read
                    Dim 年度 As Date = r("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only resize the last dimension, which is why OUTCNT is
                    ' the second index. The first dimension stays fixed at 0 to 400, and earlier
                    ' rows survive the resize.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = r("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = r("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = r("tb1_保険者番号")
                    ' Both checks write the same pattern number and form name. They differ only in
                    ' which item slots they fill.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"
                    CHERRW(6, OUTCNT) = "K1F1352"
                    ' Val turns the raw value into a Double before formatting. With "#,0", 1234567
                    ' shows as "1,234,567" and 12.6 as "13", using the current culture's
                    ' separator.
                    CHERRW(90, OUTCNT) = Val(r("tb1_H01801")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(r("tb2_H05801")).ToString("#,0")
                    ' The verdict compares the raw reader values through late binding (Option
                    ' Strict Off), not the formatted text. For example, 120 against 100 gives ○
                    ' and 90 against 100 gives ×, so equal amounts pass.
                    CHERRW(258, OUTCNT) = If(r("tb1_H01801") >= r("tb2_H05801"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F1354"
                    CHERRW(92, OUTCNT) = Val(r("tb1_H01802")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(r("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(r("tb1_H01802") >= r("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1356"
                    CHERRW(94, OUTCNT) = Val(r("tb1_H01803")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(r("tb2_H05803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(r("tb1_H01803") >= r("tb2_H05803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1358"
                    CHERRW(96, OUTCNT) = Val(r("tb1_H01804")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(r("tb2_H05804")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(r("tb1_H01804") >= r("tb2_H05804"), "○", "×")
                    ' The item codes jump from slot 12 to slot 20, so slots 14 to 18 and their
                    ' paired slots are not written by this check.
                    CHERRW(20, OUTCNT) = "K1F1366"
                    CHERRW(104, OUTCNT) = Val(r("tb1_H01901")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(r("tb2_H05901")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(r("tb1_H01901") >= r("tb2_H05901"), "○", "×")
                    CHERRW(22, OUTCNT) = "K1F1368"
                    CHERRW(106, OUTCNT) = Val(r("tb1_H01902")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(r("tb2_H05902")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(r("tb1_H01902") >= r("tb2_H05902"), "○", "×")
                    CHERRW(24, OUTCNT) = "K1F1370"
                    CHERRW(108, OUTCNT) = Val(r("tb1_H01903")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(r("tb2_H05903")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(r("tb1_H01903") >= r("tb2_H05903"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1372"
                    CHERRW(110, OUTCNT) = Val(r("tb1_H01904")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(r("tb2_H05904")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(r("tb1_H01904") >= r("tb2_H05904"), "○", "×")
                Loop
            End If
            ' The reader is disposed here and then set to Nothing, so the Finally block does not
            ' dispose it a second time on the normal path.
            r.Dispose()
            r = Nothing
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name is added
            ' to the start of the message so the caller can tell which check failed.
            Throw New Exception("基022F1CHK8 " & ex.Message, ex)
        Finally
            ' The reader is disposed here only when an exception left it open before the normal
            ' disposal ran.
            If Not r Is Nothing Then
                r.Dispose()
            End If
        End Try
        ' The method returns True on every path that does not throw, whether or not any rows
        ' matched.
        Return True
    End Function

    ''' <summary>
    ''' Works like 基022F1CHK8, but both compared values come from 様式22HF13. It pairs
    ''' H093xx/H094xx/H095xx with H113xx/H114xx/H115xx, twelve items in all. The tb1 table only
    ''' supplies the keys and limits the rows to insurers present in both tables.
    ''' </summary>
    Public Function 基022F1CHK9(ByVal g選択 As Integer) As Boolean
        Dim r As OdbcDataReader = Nothing
        Dim WSQL As String = ""
        WSQL = "SELECT "
        WSQL = WSQL & " tb1.年度 As tb1_年度"
        WSQL = WSQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        WSQL = WSQL & ", tb1.保険者番号 As tb1_保険者番号"
        WSQL = WSQL & ", tb2.H09301 As tb2_H09301"
        WSQL = WSQL & ", tb2.H11301 As tb2_H11301"
        WSQL = WSQL & ", tb2.H09302 As tb2_H09302"
        WSQL = WSQL & ", tb2.H11302 As tb2_H11302"
        WSQL = WSQL & ", tb2.H09303 As tb2_H09303"
        WSQL = WSQL & ", tb2.H11303 As tb2_H11303"
        WSQL = WSQL & ", tb2.H09304 As tb2_H09304"
        WSQL = WSQL & ", tb2.H11304 As tb2_H11304"
        WSQL = WSQL & ", tb2.H09401 As tb2_H09401"
        WSQL = WSQL & ", tb2.H11401 As tb2_H11401"
        WSQL = WSQL & ", tb2.H09402 As tb2_H09402"
        WSQL = WSQL & ", tb2.H11402 As tb2_H11402"
        WSQL = WSQL & ", tb2.H09403 As tb2_H09403"
        WSQL = WSQL & ", tb2.H11403 As tb2_H11403"
        WSQL = WSQL & ", tb2.H09404 As tb2_H09404"
        WSQL = WSQL & ", tb2.H11404 As tb2_H11404"
        WSQL = WSQL & ", tb2.H09501 As tb2_H09501"
        WSQL = WSQL & ", tb2.H11501 As tb2_H11501"
        WSQL = WSQL & ", tb2.H09502 As tb2_H09502"
        WSQL = WSQL & ", tb2.H11502 As tb2_H11502"
        WSQL = WSQL & ", tb2.H09503 As tb2_H09503"
        WSQL = WSQL & ", tb2.H11503 As tb2_H11503"
        WSQL = WSQL & ", tb2.H09504 As tb2_H09504"
        WSQL = WSQL & ", tb2.H11504 As tb2_H11504"

        WSQL = WSQL & " FROM 様式22HF1 As tb1 "
        WSQL = WSQL & " INNER JOIN 様式22HF13 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' This uses the same selection rule as the first check: g選択 0 means one insurer and 1
        ' means every insurer with SEL=1.
        WSQL = WSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F1CHK9 = False
        Try
            r = CType(dbj.ExecuteSql2(WSQL), OdbcDataReader)
            If r.HasRows Then
                Do Until Not r.Read
                    Dim 年度 As Date = r("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ' Each joined row gets its own new column, so one insurer can add one column
                    ' per check.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = r("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = r("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = r("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 7
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)"
                    ' Item codes run at even slots from 29 to 51, just past the first check's
                    ' slots. Values go at n+84 and n+168, for example 113 and 197, and the verdict
                    ' at n+252, for example 281.
                    CHERRW(29, OUTCNT) = "K1F1404"
                    CHERRW(113, OUTCNT) = Val(r("tb2_H09301")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(r("tb2_H11301")).ToString("#,0")
                    ' The verdict is ○ when the H09 amount is at least the H11 amount, otherwise
                    ' ×. For example, 50 against 50 gives ○.
                    CHERRW(281, OUTCNT) = If(r("tb2_H09301") >= r("tb2_H11301"), "○", "×")
                    CHERRW(31, OUTCNT) = "K1F1406"
                    CHERRW(115, OUTCNT) = Val(r("tb2_H09302")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(r("tb2_H11302")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(r("tb2_H09302") >= r("tb2_H11302"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F1408"
                    CHERRW(117, OUTCNT) = Val(r("tb2_H09303")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(r("tb2_H11303")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(r("tb2_H09303") >= r("tb2_H11303"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F1410"
                    CHERRW(119, OUTCNT) = Val(r("tb2_H09304")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(r("tb2_H11304")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(r("tb2_H09304") >= r("tb2_H11304"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F1412"
                    CHERRW(121, OUTCNT) = Val(r("tb2_H09401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(r("tb2_H11401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(r("tb2_H09401") >= r("tb2_H11401"), "○", "×")
                    CHERRW(39, OUTCNT) = "K1F1414"
                    CHERRW(123, OUTCNT) = Val(r("tb2_H09402")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(r("tb2_H11402")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(r("tb2_H09402") >= r("tb2_H11402"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F1416"
                    CHERRW(125, OUTCNT) = Val(r("tb2_H09403")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(r("tb2_H11403")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(r("tb2_H09403") >= r("tb2_H11403"), "○", "×")
                    CHERRW(43, OUTCNT) = "K1F1418"
                    CHERRW(127, OUTCNT) = Val(r("tb2_H09404")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(r("tb2_H11404")).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(r("tb2_H09404") >= r("tb2_H11404"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F1420"
                    CHERRW(129, OUTCNT) = Val(r("tb2_H09501")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(r("tb2_H11501")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(r("tb2_H09501") >= r("tb2_H11501"), "○", "×")
                    CHERRW(47, OUTCNT) = "K1F1422"
                    CHERRW(131, OUTCNT) = Val(r("tb2_H09502")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(r("tb2_H11502")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(r("tb2_H09502") >= r("tb2_H11502"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F1424"
                    CHERRW(133, OUTCNT) = Val(r("tb2_H09503")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(r("tb2_H11503")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(r("tb2_H09503") >= r("tb2_H11503"), "○", "×")
                    CHERRW(51, OUTCNT) = "K1F1426"
                    CHERRW(135, OUTCNT) = Val(r("tb2_H09504")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(r("tb2_H11504")).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(r("tb2_H09504") >= r("tb2_H11504"), "○", "×")
                Loop
            End If
            ' On the normal path the reader is released before the method returns True.
            r.Dispose()
            r = Nothing
        Catch ex As Exception
            ' The error is rethrown with this method's name so the caller can tell it apart from
            ' the first check's failures.
            Throw New Exception("基022F1CHK9 " & ex.Message, ex)
        Finally
            If Not r Is Nothing Then
                r.Dispose()
            End If
        End Try
        ' A True result means the rows were appended, not that every item passed. The verdicts are
        ' stored only in the grid.
        Return True
    End Function

End Class
