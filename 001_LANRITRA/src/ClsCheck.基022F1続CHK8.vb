' Three checks for a form and its annexes. Each reads records for the current year (gﾈﾝﾄﾞ) and
' prefecture (gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ), covering either one insurer or every insurer flagged in 保険者マスタ. For
' each record read, a method increments the shared counter OUTCNT and widens the shared array
' CHERRW by one column. It then fills that column with the record key, a pattern number, the form
' name and, for each checked item, a code, two display values and a ○/× verdict. Nothing here
' resets OUTCNT, so results from successive calls accumulate in CHERRW.
Option Explicit On
Imports System.Data.Odbc
Imports System.Web
Imports Microsoft.Reporting.WebForms
Partial Public Class ClsCheck

    ''' <summary>
    ''' Joins 様式22HF1N to 様式22HF12N on the key and checks each H018xx/H019xx value of the first
    ''' table against the matching H058xx/H059xx value of the second. The verdict is ○ when the
    ''' first is greater than or equal to the second.
    ''' </summary>
    Public Function 基022F1続CHK8(ByVal g選択 As Integer) As Boolean
        Dim dp As OdbcDataReader = Nothing
        Dim sql As String = ""
        ' Each column is aliased with a tb1_ or tb2_ prefix, and the reader below fetches values
        ' by exactly those alias names.
        sql = "SELECT "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ", tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ", tb1.保険者番号 As tb1_保険者番号"
        sql &= ", tb1.H01801 As tb1_H01801"
        sql &= ", tb1.H01802 As tb1_H01802"
        sql &= ", tb1.H01803 As tb1_H01803"
        sql &= ", tb1.H01804 As tb1_H01804"

        sql &= ", tb1.H01901 As tb1_H01901"
        sql &= ", tb1.H01902 As tb1_H01902"
        sql &= ", tb1.H01903 As tb1_H01903"
        sql &= ", tb1.H01904 As tb1_H01904"

        sql &= ", tb2.H05801 As tb2_H05801"
        sql &= ", tb2.H05802 As tb2_H05802"
        sql &= ", tb2.H05803 As tb2_H05803"
        sql &= ", tb2.H05804 As tb2_H05804"

        sql &= ", tb2.H05901 As tb2_H05901"
        sql &= ", tb2.H05902 As tb2_H05902"
        sql &= ", tb2.H05903 As tb2_H05903"
        sql &= ", tb2.H05904 As tb2_H05904"

        sql &= " FROM 様式22HF1N As tb1 "
        ' Inner join: an insurer appears only when both tables hold a row with the same year,
        ' prefecture and insurer number; a row in one table alone produces no output.
        sql &= " INNER JOIN 様式22HF12N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is pasted in as a literal, so the database evaluates e.g. "1=0 AND ..." OR "1=1 AND
        ' ...". With 0 only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches; with 1 only insurers whose 保険者マスタ
        ' SEL is 1 match; any other value matches nothing. The year is quoted as text, while the
        ' prefecture and insurer numbers are inserted as bare numbers.
        sql &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F1続CHK8 = False
        Try
            dp = dbj.ExecuteSql2(sql)
            If dp.HasRows = True Then
                Dim tmpdate As Date
                While dp.Read() = True
                    tmpdate = dp("tb1_年度")
                    ' The counter is incremented before resizing, so the new record lands in
                    ' column OUTCNT of the enlarged array.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve may only change the last dimension. That is why each record
                    ' is a column and the slot dimension stays fixed at 0 to 400.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' The key slots are addressed through the positions held in dc, and every
                    ' check writes them the same way.
                    CHERRW(dc.年度, OUTCNT) = dp("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dp("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dp("tb1_保険者番号")
                    ' Pattern 8 and this form name are shared with 基022F1続CHK9; both methods
                    ' report on the same continued annex.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 8
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"

                    ' Slot layout per item: the item code at n, the first value at n+84, the
                    ' second at n+168 and the verdict at n+252; here 6, 90, 174 and 258.
                    ' Consecutive items step n by 2.
                    CHERRW(6, OUTCNT) = "K1F1352"
                    ' Val converts the field to a number, and "#,0" renders it with digit grouping
                    ' and no decimals, e.g. 12345 becomes "12,345".
                    CHERRW(90, OUTCNT) = Val(dp("tb1_H01801")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(dp("tb2_H05801")).ToString("#,0")
                    ' The verdict compares the raw reader values, not the formatted strings; e.g.
                    ' 120 against 100 gives ○ and 90 against 100 gives ×.
                    CHERRW(258, OUTCNT) = If(dp("tb1_H01801") >= dp("tb2_H05801"), "○", "×")

                    CHERRW(8, OUTCNT) = "K1F1354"
                    CHERRW(92, OUTCNT) = Val(dp("tb1_H01802")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dp("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(dp("tb1_H01802") >= dp("tb2_H05802"), "○", "×")

                    CHERRW(10, OUTCNT) = "K1F1356"
                    CHERRW(94, OUTCNT) = Val(dp("tb1_H01803")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(dp("tb2_H05803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(dp("tb1_H01803") >= dp("tb2_H05803"), "○", "×")

                    CHERRW(12, OUTCNT) = "K1F1358"
                    CHERRW(96, OUTCNT) = Val(dp("tb1_H01804")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(dp("tb2_H05804")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(dp("tb1_H01804") >= dp("tb2_H05804"), "○", "×")

                    ' The H019 items continue at slot 20, so slots 14 to 18 and their offset slots
                    ' stay unset by this method.
                    CHERRW(20, OUTCNT) = "K1F1366"
                    CHERRW(104, OUTCNT) = Val(dp("tb1_H01901")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(dp("tb2_H05901")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(dp("tb1_H01901") >= dp("tb2_H05901"), "○", "×")

                    CHERRW(22, OUTCNT) = "K1F1368"
                    CHERRW(106, OUTCNT) = Val(dp("tb1_H01902")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(dp("tb2_H05902")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(dp("tb1_H01902") >= dp("tb2_H05902"), "○", "×")

                    CHERRW(24, OUTCNT) = "K1F1370"
                    CHERRW(108, OUTCNT) = Val(dp("tb1_H01903")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(dp("tb2_H05903")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(dp("tb1_H01903") >= dp("tb2_H05903"), "○", "×")

                    CHERRW(26, OUTCNT) = "K1F1372"
                    CHERRW(110, OUTCNT) = Val(dp("tb1_H01904")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(dp("tb2_H05904")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(dp("tb1_H01904") >= dp("tb2_H05904"), "○", "×")

                End While
            End If
            ' Disposing and clearing the reader here means the Finally block disposes it only when
            ' an exception left it open.
            dp.Dispose()
            dp = Nothing
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception, so callers can tell which check failed.
            Throw New Exception("基022F1続CHK8 " & ex.Message, ex)
        Finally
            If Not dp Is Nothing Then dp.Dispose()
        End Try
        ' True is returned whenever no exception occurs, including when no rows matched; failures
        ' surface only as exceptions.
        Return True
    End Function
    ''' <summary>
    ''' Compares pairs of columns inside 様式22HF13N (H093xx–H095xx against H113xx–H115xx); ○ means
    ''' the H09 value is greater than or equal to the H11 value. 様式22HF1N contributes only the key
    ''' columns.
    ''' </summary>
    Public Function 基022F1続CHK9(ByVal g選択 As Integer) As Boolean
        Dim dp As OdbcDataReader = Nothing
        Dim sql As String = ""
        sql = "SELECT "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ", tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ", tb1.保険者番号 As tb1_保険者番号"

        '要介護者実数(平成27年度)　　　　　要介護者実数(平成28年度)　
        sql &= ", tb2.H09301 As tb2_H09301"
        sql &= ", tb2.H11301 As tb2_H11301"
        sql &= ", tb2.H09302 As tb2_H09302"
        sql &= ", tb2.H11302 As tb2_H11302"
        sql &= ", tb2.H09303 As tb2_H09303"
        sql &= ", tb2.H11303 As tb2_H11303"
        sql &= ", tb2.H09304 As tb2_H09304"
        sql &= ", tb2.H11304 As tb2_H11304"
        '要支援１(平成27年度)　　　　　要支援１(平成28年度)　
        sql &= ", tb2.H09401 As tb2_H09401"
        sql &= ", tb2.H11401 As tb2_H11401"
        sql &= ", tb2.H09402 As tb2_H09402"
        sql &= ", tb2.H11402 As tb2_H11402"
        sql &= ", tb2.H09403 As tb2_H09403"
        sql &= ", tb2.H11403 As tb2_H11403"
        sql &= ", tb2.H09404 As tb2_H09404"
        sql &= ", tb2.H11404 As tb2_H11404"

        sql &= ", tb2.H09501 As tb2_H09501"
        sql &= ", tb2.H11501 As tb2_H11501"
        sql &= ", tb2.H09502 As tb2_H09502"
        sql &= ", tb2.H11502 As tb2_H11502"
        sql &= ", tb2.H09503 As tb2_H09503"
        sql &= ", tb2.H11503 As tb2_H11503"
        sql &= ", tb2.H09504 As tb2_H09504"
        sql &= ", tb2.H11504 As tb2_H11504"

        sql &= " FROM 様式22HF1N As tb1 "
        ' Because nothing but key columns is read from tb1, this join acts as a filter requiring
        ' the insurer to exist in 様式22HF1N as well.
        sql &= " INNER JOIN 様式22HF13N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        sql &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F1続CHK9 = False
        Try
            dp = dbj.ExecuteSql2(sql)
            If dp.HasRows = True Then
                Dim tmpdate As Date
                While dp.Read() = True
                    tmpdate = dp("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dp("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dp("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dp("tb1_保険者番号")
                    ' Same pattern number and form name as 基022F1続CHK8, so both methods' results
                    ' can be combined under one pattern. Their item slots do not overlap.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 8
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その1)続"

                    ' Items occupy odd slots 29 to 51 in steps of 2. Values go at n+84 and n+168
                    ' (113, 197, …) and verdicts at n+252 (281 to 303).
                    CHERRW(29, OUTCNT) = "K1F1404"
                    CHERRW(113, OUTCNT) = Val(dp("tb2_H09301")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dp("tb2_H11301")).ToString("#,0")
                    ' Both sides come from tb2; each H09 column is paired with the H11 column
                    ' having the same trailing digits.
                    CHERRW(281, OUTCNT) = If(dp("tb2_H09301") >= dp("tb2_H11301"), "○", "×")

                    CHERRW(31, OUTCNT) = "K1F1406"
                    CHERRW(115, OUTCNT) = Val(dp("tb2_H09302")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(dp("tb2_H11302")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(dp("tb2_H09302") >= dp("tb2_H11302"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F1408"
                    CHERRW(117, OUTCNT) = Val(dp("tb2_H09303")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(dp("tb2_H11303")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(dp("tb2_H09303") >= dp("tb2_H11303"), "○", "×")

                    CHERRW(35, OUTCNT) = "K1F1410"
                    CHERRW(119, OUTCNT) = Val(dp("tb2_H09304")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(dp("tb2_H11304")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(dp("tb2_H09304") >= dp("tb2_H11304"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F1412"
                    CHERRW(121, OUTCNT) = Val(dp("tb2_H09401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dp("tb2_H11401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dp("tb2_H09401") >= dp("tb2_H11401"), "○", "×")

                    CHERRW(39, OUTCNT) = "K1F1414"
                    CHERRW(123, OUTCNT) = Val(dp("tb2_H09402")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(dp("tb2_H11402")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(dp("tb2_H09402") >= dp("tb2_H11402"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F1416"
                    CHERRW(125, OUTCNT) = Val(dp("tb2_H09403")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dp("tb2_H11403")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dp("tb2_H09403") >= dp("tb2_H11403"), "○", "×")

                    CHERRW(43, OUTCNT) = "K1F1418"
                    CHERRW(127, OUTCNT) = Val(dp("tb2_H09404")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(dp("tb2_H11404")).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(dp("tb2_H09404") >= dp("tb2_H11404"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F1420"
                    CHERRW(129, OUTCNT) = Val(dp("tb2_H09501")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dp("tb2_H11501")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(dp("tb2_H09501") >= dp("tb2_H11501"), "○", "×")

                    CHERRW(47, OUTCNT) = "K1F1422"
                    CHERRW(131, OUTCNT) = Val(dp("tb2_H09502")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(dp("tb2_H11502")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(dp("tb2_H09502") >= dp("tb2_H11502"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F1424"
                    CHERRW(133, OUTCNT) = Val(dp("tb2_H09503")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dp("tb2_H11503")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(dp("tb2_H09503") >= dp("tb2_H11503"), "○", "×")

                    CHERRW(51, OUTCNT) = "K1F1426"
                    CHERRW(135, OUTCNT) = Val(dp("tb2_H09504")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(dp("tb2_H11504")).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(dp("tb2_H09504") >= dp("tb2_H11504"), "○", "×")

                End While
            End If
            dp.Dispose()
            dp = Nothing
        Catch ex As Exception
            Throw New Exception("基022F1続CHK9 " & ex.Message, ex)
        Finally
            If Not dp Is Nothing Then dp.Dispose()
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Reads the single field H001 from 様式22HF2 for the selected insurers and records whether it
    ''' holds one of the two allowed values.
    ''' </summary>
    Public Function 基022F2CHK(ByVal g選択 As Integer) As Boolean
        Dim dp As OdbcDataReader = Nothing
        Dim sql As String = ""
        sql = "SELECT "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ", tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ", tb1.保険者番号 As tb1_保険者番号"
        sql &= ", tb1.H001 As tb1_H001"
        sql &= " FROM 様式22HF2 As tb1 "
        sql &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "
        基022F2CHK = False
        Try
            dp = dbj.ExecuteSql2(sql)
            If dp.HasRows = True Then
                Dim tmpdate As Date
                While dp.Read() = True
                    tmpdate = dp("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dp("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dp("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dp("tb1_保険者番号")
                    ' Pattern 9 and its own form name distinguish these results from the pattern-8
                    ' checks above.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 9
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その2)"

                    ' This check has one item only, so it uses slot 5 and its offsets 89, 173 and
                    ' 257.
                    CHERRW(5, OUTCNT) = "K1F2001"
                    CHERRW(89, OUTCNT) = Val(dp("tb1_H001")).ToString("#,0")
                    ' Instead of a second database value, the comparison slot holds fixed text
                    ' naming the allowed values.
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' Or evaluates both comparisons; e.g. H001 = 2 gives ○, and 0 or 3 gives ×.
                    CHERRW(257, OUTCNT) = If(dp("tb1_H001") = 1 Or dp("tb1_H001") = 2, "○", "×")
                End While
            End If
            dp.Dispose()
            dp = Nothing
        Catch ex As Exception
            ' Same wrapping as the other checks, prefixed with this method's name.
            Throw New Exception("基022F2CHK " & ex.Message, ex)
        Finally
            If Not dp Is Nothing Then dp.Dispose()
        End Try
        ' As above, success is reported even when no row was read.
        Return True
    End Function
End Class
