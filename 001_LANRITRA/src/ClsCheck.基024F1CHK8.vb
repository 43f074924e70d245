' Runs two consistency checks on 様式2-4附表(その1) data for the year, prefecture and insurer held in
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Each function joins 様式24HF01 with a companion table on
' year, prefecture and insurer number, and reads the rows through dbj.ExecuteSql2. For each record
' it appends one row to the shared CHERRW array and advances the shared OUTCNT counter. Each check
' in a row holds a check code, the two compared amounts formatted with thousands separators, and a
' ○/× verdict for "first value >= second". The two functions add separate rows rather than filling
' one, so running both for one insurer gives two rows. Each function either returns True or
' throws.
Imports System.Data.odbc
Imports Microsoft.VisualBasic.FileIO


Partial Public Class ClsCheck

' 2019/10/09
    Function 基024F1CHK8(g選択 As Integer) As Boolean
        ' The reader is declared outside the Try so the Finally block can still dispose it if the
        ' query or a row read fails.
        Dim SR As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        ' Every column is aliased with a tb1_/tb2_ prefix, and the loop below reads values by
        ' these alias names, so a renamed alias must be renamed there too.
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ", tb1.H01801 As tb1_H01801"
        SQL = SQL & ", tb1.H01802 As tb1_H01802"
        SQL = SQL & ", tb1.H01803 As tb1_H01803"
        SQL = SQL & ", tb1.H01804 As tb1_H01804"
        SQL = SQL & ", tb1.H01901 As tb1_H01901"
        SQL = SQL & ", tb1.H01902 As tb1_H01902"
        SQL = SQL & ", tb1.H01903 As tb1_H01903"
        SQL = SQL & ", tb1.H01904 As tb1_H01904"

        SQL = SQL & ", tb2.H05801 As tb2_H05801"
        SQL = SQL & ", tb2.H05802 As tb2_H05802"
        SQL = SQL & ", tb2.H05803 As tb2_H05803"
        SQL = SQL & ", tb2.H05804 As tb2_H05804"
        SQL = SQL & ", tb2.H05901 As tb2_H05901"
        SQL = SQL & ", tb2.H05902 As tb2_H05902"
        SQL = SQL & ", tb2.H05903 As tb2_H05903"
        SQL = SQL & ", tb2.H05904 As tb2_H05904"
        SQL = SQL & " FROM 様式24HF01 As tb1 " 'INNER JOINよりRIGHT JOINの方がデータが取得される
        SQL = SQL & " INNER JOIN 様式24HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is written into the SQL as a literal, so the database itself evaluates e.g. "0=0".
        ' With 0, only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is checked. With 1, every insurer of the prefecture
        ' whose SEL in 保険者マスタ is 1 is checked. Any other value matches no row. The year is quoted
        ' as text, while prefecture and insurer numbers go in unquoted.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1CHK8 = False
        Try
            ' ExecuteSql2 hands back an open reader. An empty result skips the loop, and the
            ' function still ends True with CHERRW and OUTCNT unchanged.
            SR = dbj.ExecuteSql2(SQL)
            If SR.HasRows Then
                Do While SR.Read
                    ' Converting the year to Date means a row whose year cannot become a Date
                    ' raises an error. The Catch rewraps that error, so the check stops midway,
                    ' and rows already appended stay in CHERRW.
                    Dim チェック年度 As Date = SR.Item("tb1_年度")
                    ' OUTCNT is shared with the class's other checks, so rows accumulate across
                    ' calls; nothing here resets it.
                    OUTCNT = OUTCNT + 1
                    ' Rows live in the second dimension because ReDim Preserve may only resize the
                    ' last one. The first dimension stays 0 to 400, and each record grows the
                    ' array by one row, e.g. OUTCNT 5 becoming 6 gives CHERRW(400, 6).
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = SR.Item("tb1_年度") '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SR.Item("tb1_都道府県番号") '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SR.Item("tb1_保険者番号") '保険者番号
                    ' Both functions stamp pattern 19 and the same form name, so their rows differ
                    ' only in which check columns are filled.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19 ' 連番
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)" '帳票名
                    '                            チェック条件        列 項目                        行  盤面項目
                    CHERRW(6, OUTCNT) = "K1F1352"
                    ' Each check uses four columns spaced 84 apart: code at c, first amount at
                    ' c+84, second at c+168, verdict at c+252. Here c=6 gives 90, 174 and 258. Val
                    ' reads the leading number of the value's text, and "#,0" rounds to a whole
                    ' number with separators, e.g. 1234567.6 shows as "1,234,568".
                    CHERRW(90, OUTCNT) = CDbl(Val(SR.Item("tb1_H01801"))).ToString("#,0")
                    CHERRW(174, OUTCNT) = CDbl(Val(SR.Item("tb2_H05801"))).ToString("#,0")
                    ' The verdict compares the raw field values with late-bound >=, not the
                    ' formatted strings. For example, H01801=500 against H05801=480 gives ○, while
                    ' 470 against 480 gives ×.
                    CHERRW(258, OUTCNT) = If(SR.Item("tb1_H01801") >= SR.Item("tb2_H05801"), "○", "×")

                    ' Check codes and columns both advance by 2, so each code keeps its own even
                    ' column and offset columns.
                    CHERRW(8, OUTCNT) = "K1F1354"
                    CHERRW(92, OUTCNT) = CDbl(Val(SR.Item("tb1_H01802"))).ToString("#,0")
                    CHERRW(176, OUTCNT) = CDbl(Val(SR.Item("tb2_H05802"))).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(SR.Item("tb1_H01802") >= SR.Item("tb2_H05802"), "○", "×")

                    CHERRW(10, OUTCNT) = "K1F1356"
                    CHERRW(94, OUTCNT) = CDbl(Val(SR.Item("tb1_H01803"))).ToString("#,0")
                    CHERRW(178, OUTCNT) = CDbl(Val(SR.Item("tb2_H05803"))).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(SR.Item("tb1_H01803") >= SR.Item("tb2_H05803"), "○", "×")

                    CHERRW(12, OUTCNT) = "K1F1358"
                    CHERRW(96, OUTCNT) = CDbl(Val(SR.Item("tb1_H01804"))).ToString("#,0")
                    CHERRW(180, OUTCNT) = CDbl(Val(SR.Item("tb2_H05804"))).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(SR.Item("tb1_H01804") >= SR.Item("tb2_H05804"), "○", "×")

                    ' Columns jump from 12 to 20 here while codes jump from K1F1358 to K1F1366.
                    ' Columns 14 to 18 and their offset columns therefore stay empty in these
                    ' rows.
                    CHERRW(20, OUTCNT) = "K1F1366"
                    CHERRW(104, OUTCNT) = CDbl(Val(SR.Item("tb1_H01901"))).ToString("#,0")
                    CHERRW(188, OUTCNT) = CDbl(Val(SR.Item("tb2_H05901"))).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(SR.Item("tb1_H01901") >= SR.Item("tb2_H05901"), "○", "×")

                    CHERRW(22, OUTCNT) = "K1F1368"
                    CHERRW(106, OUTCNT) = CDbl(Val(SR.Item("tb1_H01902"))).ToString("#,0")
                    CHERRW(190, OUTCNT) = CDbl(Val(SR.Item("tb2_H05902"))).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(SR.Item("tb1_H01902") >= SR.Item("tb2_H05902"), "○", "×")

                    CHERRW(24, OUTCNT) = "K1F1370"
                    CHERRW(108, OUTCNT) = CDbl(Val(SR.Item("tb1_H01903"))).ToString("#,0")
                    CHERRW(192, OUTCNT) = CDbl(Val(SR.Item("tb2_H05903"))).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(SR.Item("tb1_H01903") >= SR.Item("tb2_H05903"), "○", "×")

                    CHERRW(26, OUTCNT) = "K1F1372"
                    CHERRW(110, OUTCNT) = CDbl(Val(SR.Item("tb1_H01904"))).ToString("#,0")
                    CHERRW(194, OUTCNT) = CDbl(Val(SR.Item("tb2_H05904"))).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(SR.Item("tb1_H01904") >= SR.Item("tb2_H05904"), "○", "×")

                Loop
            End If
            ' Setting SR to Nothing after disposing stops the Finally block from disposing it a
            ' second time on the normal path.
            SR.Dispose()
            SR = Nothing
        Catch ex As Exception
            ' The error is rethrown with the function name prefixed and the original kept as the
            ' inner exception. Because of this, a caller never receives False from this function:
            ' it either gets True from the end or an exception.
            Throw New Exception("基024F1CHK8 " & ex.Message, ex)
        Finally
            If Not SR Is Nothing Then
                SR.Dispose()
            End If
        End Try
        基024F1CHK8 = True
    End Function

    ''' <summary>
    ''' Works like 基024F1CHK8, but both compared amounts come from 様式24HF013. 様式24HF01 is joined
    ''' only to require a matching base record and to supply the key columns. Its twelve checks fill
    ''' odd columns 29 to 51.
    ''' </summary>
    Function 基024F1CHK9(g選択 As Integer) As Boolean
        Dim SR As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ", tb2.H09301 As tb2_H09301"
        SQL = SQL & ", tb2.H11301 As tb2_H11301"
        SQL = SQL & ", tb2.H09302 As tb2_H09302"
        SQL = SQL & ", tb2.H11302 As tb2_H11302"
        SQL = SQL & ", tb2.H09303 As tb2_H09303"
        SQL = SQL & ", tb2.H11303 As tb2_H11303"
        SQL = SQL & ", tb2.H09304 As tb2_H09304"
        SQL = SQL & ", tb2.H11304 As tb2_H11304"
        SQL = SQL & ", tb2.H09401 As tb2_H09401"
        SQL = SQL & ", tb2.H11401 As tb2_H11401"
        SQL = SQL & ", tb2.H09402 As tb2_H09402"
        SQL = SQL & ", tb2.H11402 As tb2_H11402"
        SQL = SQL & ", tb2.H09403 As tb2_H09403"
        SQL = SQL & ", tb2.H11403 As tb2_H11403"
        SQL = SQL & ", tb2.H09404 As tb2_H09404"
        SQL = SQL & ", tb2.H11404 As tb2_H11404"
        SQL = SQL & ", tb2.H09501 As tb2_H09501"
        SQL = SQL & ", tb2.H11501 As tb2_H11501"
        SQL = SQL & ", tb2.H09502 As tb2_H09502"
        SQL = SQL & ", tb2.H11502 As tb2_H11502"
        SQL = SQL & ", tb2.H09503 As tb2_H09503"
        SQL = SQL & ", tb2.H11503 As tb2_H11503"
        SQL = SQL & ", tb2.H09504 As tb2_H09504"
        SQL = SQL & ", tb2.H11504 As tb2_H11504"
        SQL = SQL & " FROM 様式24HF01 As tb1 " 'INNER JOINよりRIGHT JOINの方がデータが取得される
        SQL = SQL & " INNER JOIN 様式24HF013 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' Same filter as in 基024F1CHK8, so g選択 picks insurers the same way.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1CHK9 = False
        Try
            SR = dbj.ExecuteSql2(SQL)
            If SR.HasRows Then
                Do While SR.Read
                    Dim チェック年度 As Date = SR.Item("tb1_年度")
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = SR.Item("tb1_年度") '年度
                    CHERRW(dc.都道府県番号, OUTCNT) = SR.Item("tb1_都道府県番号") '都道府県番号
                    CHERRW(dc.保険者番号, OUTCNT) = SR.Item("tb1_保険者番号") '保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 19 ' 連番
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)" '帳票名
                    '                            チェック条件        列 項目                        行  盤面項目
                    CHERRW(29, OUTCNT) = "K1F1404"
                    ' With c=29 the offsets give 113, 197 and 281. These odd columns never overlap
                    ' the even ones that 基024F1CHK8 fills.
                    CHERRW(113, OUTCNT) = CDbl(Val(SR.Item("tb2_H09301"))).ToString("#,0")
                    CHERRW(197, OUTCNT) = CDbl(Val(SR.Item("tb2_H11301"))).ToString("#,0")
                    ' Gives ○ when the H093xx value is at least the matching H113xx value;
                    ' equality passes, so 120 against 120 gives ○.
                    CHERRW(281, OUTCNT) = If(SR.Item("tb2_H09301") >= SR.Item("tb2_H11301"), "○", "×")

                    CHERRW(31, OUTCNT) = "K1F1406"
                    CHERRW(115, OUTCNT) = CDbl(Val(SR.Item("tb2_H09302"))).ToString("#,0")
                    CHERRW(199, OUTCNT) = CDbl(Val(SR.Item("tb2_H11302"))).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(SR.Item("tb2_H09302") >= SR.Item("tb2_H11302"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F1408"
                    CHERRW(117, OUTCNT) = CDbl(Val(SR.Item("tb2_H09303"))).ToString("#,0")
                    CHERRW(201, OUTCNT) = CDbl(Val(SR.Item("tb2_H11303"))).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(SR.Item("tb2_H09303") >= SR.Item("tb2_H11303"), "○", "×")

                    CHERRW(35, OUTCNT) = "K1F1410"
                    CHERRW(119, OUTCNT) = CDbl(Val(SR.Item("tb2_H09304"))).ToString("#,0")
                    CHERRW(203, OUTCNT) = CDbl(Val(SR.Item("tb2_H11304"))).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(SR.Item("tb2_H09304") >= SR.Item("tb2_H11304"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F1412"
                    CHERRW(121, OUTCNT) = CDbl(Val(SR.Item("tb2_H09401"))).ToString("#,0")
                    CHERRW(205, OUTCNT) = CDbl(Val(SR.Item("tb2_H11401"))).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(SR.Item("tb2_H09401") >= SR.Item("tb2_H11401"), "○", "×")

                    CHERRW(39, OUTCNT) = "K1F1414"
                    CHERRW(123, OUTCNT) = CDbl(Val(SR.Item("tb2_H09402"))).ToString("#,0")
                    CHERRW(207, OUTCNT) = CDbl(Val(SR.Item("tb2_H11402"))).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(SR.Item("tb2_H09402") >= SR.Item("tb2_H11402"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F1416"
                    CHERRW(125, OUTCNT) = CDbl(Val(SR.Item("tb2_H09403"))).ToString("#,0")
                    CHERRW(209, OUTCNT) = CDbl(Val(SR.Item("tb2_H11403"))).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(SR.Item("tb2_H09403") >= SR.Item("tb2_H11403"), "○", "×")

                    CHERRW(43, OUTCNT) = "K1F1418"
                    CHERRW(127, OUTCNT) = CDbl(Val(SR.Item("tb2_H09404"))).ToString("#,0")
                    CHERRW(211, OUTCNT) = CDbl(Val(SR.Item("tb2_H11404"))).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(SR.Item("tb2_H09404") >= SR.Item("tb2_H11404"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F1420"
                    CHERRW(129, OUTCNT) = CDbl(Val(SR.Item("tb2_H09501"))).ToString("#,0")
                    CHERRW(213, OUTCNT) = CDbl(Val(SR.Item("tb2_H11501"))).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(SR.Item("tb2_H09501") >= SR.Item("tb2_H11501"), "○", "×")

                    CHERRW(47, OUTCNT) = "K1F1422"
                    CHERRW(131, OUTCNT) = CDbl(Val(SR.Item("tb2_H09502"))).ToString("#,0")
                    CHERRW(215, OUTCNT) = CDbl(Val(SR.Item("tb2_H11502"))).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(SR.Item("tb2_H09502") >= SR.Item("tb2_H11502"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F1424"
                    CHERRW(133, OUTCNT) = CDbl(Val(SR.Item("tb2_H09503"))).ToString("#,0")
                    CHERRW(217, OUTCNT) = CDbl(Val(SR.Item("tb2_H11503"))).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(SR.Item("tb2_H09503") >= SR.Item("tb2_H11503"), "○", "×")

                    CHERRW(51, OUTCNT) = "K1F1426"
                    CHERRW(135, OUTCNT) = CDbl(Val(SR.Item("tb2_H09504"))).ToString("#,0")
                    CHERRW(219, OUTCNT) = CDbl(Val(SR.Item("tb2_H11504"))).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(SR.Item("tb2_H09504") >= SR.Item("tb2_H11504"), "○", "×")

                Loop
            End If
            ' Same disposal order as in 基024F1CHK8, leaving Finally to dispose only after a
            ' failure.
            SR.Dispose()
            SR = Nothing
        Catch ex As Exception
            ' Prefixing this function's name lets the caller's message show which of the two
            ' checks failed.
            Throw New Exception("基024F1CHK9 " & ex.Message, ex)
        Finally
            If Not SR Is Nothing Then
                SR.Dispose()
            End If
        End Try
        基024F1CHK9 = True
    End Function


End Class
