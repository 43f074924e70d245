' Each of the three functions queries form rows for the current year and prefecture, limited to
' one insurer or to every insurer whose master row has SEL=1. Each record adds one row to the
' shared CHERRW array and raises the shared counter OUTCNT. A row holds the key columns, a pattern
' number and a form name. For each checked item it then holds a code at column c, two amounts with
' thousands separators at c+84 and c+168, and a ○/× verdict at c+252. Rows build up across calls,
' and Option Strict Off lets the late-bound Object comparisons below compile.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsCheck

    '========================================================================================
    ' 基本情報・様式24HF01-2（様式1−3）に対する内容チェック
    '========================================================================================
    '
    Public Function 基024F1続CHK8(g選択 As Integer) As Boolean
        ' Joins 様式24HF01N with 様式24HF012N on year, prefecture and insurer. For eight item pairs,
        ' each tb1 amount (H018xx/H019xx) must be at least the tb2 amount (H058xx/H059xx) with the
        ' same suffix.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""

        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ", tb1.H01801 As tb1_H01801"
        SQLSTR &= ", tb1.H01802 As tb1_H01802"
        SQLSTR &= ", tb1.H01803 As tb1_H01803"
        SQLSTR &= ", tb1.H01804 As tb1_H01804"
        SQLSTR &= ", tb1.H01901 As tb1_H01901"
        SQLSTR &= ", tb1.H01902 As tb1_H01902"
        SQLSTR &= ", tb1.H01903 As tb1_H01903"
        SQLSTR &= ", tb1.H01904 As tb1_H01904"
        SQLSTR &= ", tb2.H05801 As tb2_H05801"
        SQLSTR &= ", tb2.H05802 As tb2_H05802"
        SQLSTR &= ", tb2.H05803 As tb2_H05803"
        SQLSTR &= ", tb2.H05804 As tb2_H05804"
        SQLSTR &= ", tb2.H05901 As tb2_H05901"
        SQLSTR &= ", tb2.H05902 As tb2_H05902"
        SQLSTR &= ", tb2.H05903 As tb2_H05903"
        SQLSTR &= ", tb2.H05904 As tb2_H05904"
        SQLSTR &= " FROM 様式24HF01N As tb1 "
        SQLSTR &= " INNER JOIN 様式24HF012N As tb2 "
        SQLSTR &= "On tb1.年度 =  tb2.年度 "
        SQLSTR &= "AND tb1.都道府県番号 =  tb2.都道府県番号 "
        SQLSTR &= "AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is pasted in as a literal, so the database chooses the branch. With 0 the text reads
        ' "(0=0 AND tb1.保険者番号=…) OR (0=1 AND …)", keeping only the current insurer. With 1 only
        ' the second branch can hold, keeping insurers whose 保険者マスタ row has SEL=1. Any other value
        ' matches no rows. The year is quoted as text, while the prefecture and insurer numbers go
        ' in unquoted.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR " &
                "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1続CHK8 = False
        Try

            ' The reader is held in RS so the Finally block can dispose it if anything below
            ' throws.
            RS = dbj.ExecuteSql2(SQLSTR)

            ' An empty result leaves CHERRW and OUTCNT untouched, and the function still returns
            ' True.
            If RS.HasRows Then
                ' Read moves forward one record per pass, and the loop ends when it returns False.
                Do Until RS.Read <> True
                    ' This is a late-bound conversion of the year to Date, so a value that cannot
                    ' convert throws here, before OUTCNT is raised.
                    Dim wwGetYear As Date = RS("tb1_年度")
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, which is why rows are
                    ' indexed by the second subscript. Each record adds one row of columns 0 to
                    ' 400 and keeps all earlier rows.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' Key columns are stored as raw, unformatted values.
                    CHERRW(dc.年度, OUTCNT) = RS.Item("tb1_年度") '0.年度 4
                    CHERRW(dc.都道府県番号, OUTCNT) = RS.Item("tb1_都道府県番号") '00.都道府県コード 2
                    CHERRW(dc.保険者番号, OUTCNT) = RS.Item("tb1_保険者番号") '00.保険者番号 2
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続 '21.帳票種別コード
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"

                    ' Each item fills four columns spaced 84 apart: the check code, the tb1
                    ' amount, the tb2 amount and the verdict, here 6, 90, 174 and 258.
                    CHERRW(6, OUTCNT) = "K1F1352"
                    ' Val turns the field into a Double, and "#,0" prints it with thousands
                    ' separators and no decimals, e.g. 1234567 becomes "1,234,567".
                    CHERRW(90, OUTCNT) = Val(RS.Item("tb1_H01801")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(RS.Item("tb2_H05801")).ToString("#,0")
                    ' The verdict compares the raw fields, not the formatted strings. H01801=120
                    ' against H05801=100 gives ○, 90 against 100 gives ×, and equal values pass.
                    CHERRW(258, OUTCNT) = If(RS.Item("tb1_H01801") >= RS.Item("tb2_H05801"), "○", "×")

                    CHERRW(8, OUTCNT) = "K1F1354"
                    CHERRW(92, OUTCNT) = Val(RS.Item("tb1_H01802")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(RS.Item("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(RS.Item("tb1_H01802") >= RS.Item("tb2_H05802"), "○", "×")

                    CHERRW(10, OUTCNT) = "K1F1356"
                    CHERRW(94, OUTCNT) = Val(RS.Item("tb1_H01803")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(RS.Item("tb2_H05803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(RS.Item("tb1_H01803") >= RS.Item("tb2_H05803"), "○", "×")

                    CHERRW(12, OUTCNT) = "K1F1358"
                    CHERRW(96, OUTCNT) = Val(RS.Item("tb1_H01804")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(RS.Item("tb2_H05804")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(RS.Item("tb1_H01804") >= RS.Item("tb2_H05804"), "○", "×")

                    ' This check writes nothing in columns 14 to 18, so the 019xx items start
                    ' again at column 20.
                    CHERRW(20, OUTCNT) = "K1F1366"
                    CHERRW(104, OUTCNT) = Val(RS.Item("tb1_H01901")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(RS.Item("tb2_H05901")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(RS.Item("tb1_H01901") >= RS.Item("tb2_H05901"), "○", "×")

                    CHERRW(22, OUTCNT) = "K1F1368"
                    CHERRW(106, OUTCNT) = Val(RS.Item("tb1_H01902")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(RS.Item("tb2_H05902")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(RS.Item("tb1_H01902") >= RS.Item("tb2_H05902"), "○", "×")

                    CHERRW(24, OUTCNT) = "K1F1370"
                    CHERRW(108, OUTCNT) = Val(RS.Item("tb1_H01903")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(RS.Item("tb2_H05903")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(RS.Item("tb1_H01903") >= RS.Item("tb2_H05903"), "○", "×")

                    CHERRW(26, OUTCNT) = "K1F1372"
                    CHERRW(110, OUTCNT) = Val(RS.Item("tb1_H01904")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(RS.Item("tb2_H05904")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(RS.Item("tb1_H01904") >= RS.Item("tb2_H05904"), "○", "×")

                Loop
            End If
            ' Disposing and clearing RS on the normal path stops the Finally block from disposing
            ' it a second time.
            RS.Dispose()
            RS = Nothing

        Catch ex As Exception
            ' Adds the function name to the front of the message and keeps the original as
            ' InnerException, so the caller gets an exception rather than a False result.
            Throw New Exception("基024F1続CHK8 " & ex.Message, ex)
        Finally
            ' Only reached with a live reader when an exception left the Try early.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        Return True

    End Function


    '========================================================================================
    Public Function 基024F1続CHK9(g選択 As Integer) As Boolean
        ' Joins the same base table with 様式24HF013N and checks twelve pairs that both come from
        ' tb2. Each H09xxx amount must be at least the H11xxx amount with the same suffix.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""

        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ", tb2.H09301 As tb2_H09301"
        SQLSTR &= ", tb2.H11301 As tb2_H11301"
        SQLSTR &= ", tb2.H09302 As tb2_H09302"
        SQLSTR &= ", tb2.H11302 As tb2_H11302"
        SQLSTR &= ", tb2.H09303 As tb2_H09303"
        SQLSTR &= ", tb2.H11303 As tb2_H11303"
        SQLSTR &= ", tb2.H09304 As tb2_H09304"
        SQLSTR &= ", tb2.H11304 As tb2_H11304"
        SQLSTR &= ", tb2.H09401 As tb2_H09401"
        SQLSTR &= ", tb2.H11401 As tb2_H11401"
        SQLSTR &= ", tb2.H09402 As tb2_H09402"
        SQLSTR &= ", tb2.H11402 As tb2_H11402"
        SQLSTR &= ", tb2.H09403 As tb2_H09403"
        SQLSTR &= ", tb2.H11403 As tb2_H11403"
        SQLSTR &= ", tb2.H09404 As tb2_H09404"
        SQLSTR &= ", tb2.H11404 As tb2_H11404"

        SQLSTR &= ", tb2.H09501 As tb2_H09501"
        SQLSTR &= ", tb2.H11501 As tb2_H11501"
        SQLSTR &= ", tb2.H09502 As tb2_H09502"
        SQLSTR &= ", tb2.H11502 As tb2_H11502"
        SQLSTR &= ", tb2.H09503 As tb2_H09503"
        SQLSTR &= ", tb2.H11503 As tb2_H11503"
        SQLSTR &= ", tb2.H09504 As tb2_H09504"
        SQLSTR &= ", tb2.H11504 As tb2_H11504"
        SQLSTR &= " FROM 様式24HF01N As tb1 "
        SQLSTR &= " INNER JOIN 様式24HF013N As tb2 "
        SQLSTR &= "On tb1.年度 =  tb2.年度 "
        SQLSTR &= "AND tb1.都道府県番号 =  tb2.都道府県番号 "
        SQLSTR &= "AND tb1.保険者番号 =  tb2.保険者番号"
        ' Same selection rule as CHK8: g選択 0 picks the current insurer, and 1 picks insurers with
        ' SEL=1.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR " &
                "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F1続CHK9 = False
        Try

            RS = dbj.ExecuteSql2(SQLSTR)

            If RS.HasRows Then
                Do Until RS.Read <> True
                    Dim wwGetYear As Date = RS("tb1_年度")
                    OUTCNT += 1
                    ' The shared array grows by one row before it is filled, so rows written by
                    ' successive checks follow one another in call order.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS.Item("tb1_年度") '0.年度 4
                    CHERRW(dc.都道府県番号, OUTCNT) = RS.Item("tb1_都道府県番号") '00.都道府県コード 2
                    CHERRW(dc.保険者番号, OUTCNT) = RS.Item("tb1_保険者番号") '00.保険者番号 2
                    ' Shares its pattern number and form name with CHK8, so the two checks' items
                    ' land in separate columns of rows with the same label.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F1続 '21.帳票種別コード
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その1)続"

                    ' Codes sit at odd columns 29 to 51, with values at +84 and +168 and the
                    ' verdict at +252, e.g. 29, 113, 197 and 281.
                    CHERRW(29, OUTCNT) = "K1F1404"
                    CHERRW(113, OUTCNT) = Val(RS.Item("tb2_H09301")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(RS.Item("tb2_H11301")).ToString("#,0")
                    ' H09301=50 against H11301=50 gives ○ because the test is >=, while 49 against
                    ' 50 gives ×.
                    CHERRW(281, OUTCNT) = If(RS.Item("tb2_H09301") >= RS.Item("tb2_H11301"), "○", "×")

                    CHERRW(31, OUTCNT) = "K1F1406"
                    CHERRW(115, OUTCNT) = Val(RS.Item("tb2_H09302")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(RS.Item("tb2_H11302")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(RS.Item("tb2_H09302") >= RS.Item("tb2_H11302"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F1408"
                    CHERRW(117, OUTCNT) = Val(RS.Item("tb2_H09303")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(RS.Item("tb2_H11303")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(RS.Item("tb2_H09303") >= RS.Item("tb2_H11303"), "○", "×")

                    CHERRW(35, OUTCNT) = "K1F1410"
                    CHERRW(119, OUTCNT) = Val(RS.Item("tb2_H09304")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(RS.Item("tb2_H11304")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(RS.Item("tb2_H09304") >= RS.Item("tb2_H11304"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F1412"
                    CHERRW(121, OUTCNT) = Val(RS.Item("tb2_H09401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(RS.Item("tb2_H11401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(RS.Item("tb2_H09401") >= RS.Item("tb2_H11401"), "○", "×")

                    CHERRW(39, OUTCNT) = "K1F1414"
                    CHERRW(123, OUTCNT) = Val(RS.Item("tb2_H09402")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(RS.Item("tb2_H11402")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(RS.Item("tb2_H09402") >= RS.Item("tb2_H11402"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F1416"
                    CHERRW(125, OUTCNT) = Val(RS.Item("tb2_H09403")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(RS.Item("tb2_H11403")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(RS.Item("tb2_H09403") >= RS.Item("tb2_H11403"), "○", "×")

                    CHERRW(43, OUTCNT) = "K1F1418"
                    CHERRW(127, OUTCNT) = Val(RS.Item("tb2_H09404")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(RS.Item("tb2_H11404")).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(RS.Item("tb2_H09404") >= RS.Item("tb2_H11404"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F1420"
                    CHERRW(129, OUTCNT) = Val(RS.Item("tb2_H09501")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(RS.Item("tb2_H11501")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(RS.Item("tb2_H09501") >= RS.Item("tb2_H11501"), "○", "×")

                    CHERRW(47, OUTCNT) = "K1F1422"
                    CHERRW(131, OUTCNT) = Val(RS.Item("tb2_H09502")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(RS.Item("tb2_H11502")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(RS.Item("tb2_H09502") >= RS.Item("tb2_H11502"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F1424"
                    CHERRW(133, OUTCNT) = Val(RS.Item("tb2_H09503")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(RS.Item("tb2_H11503")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(RS.Item("tb2_H09503") >= RS.Item("tb2_H11503"), "○", "×")

                    CHERRW(51, OUTCNT) = "K1F1426"
                    CHERRW(135, OUTCNT) = Val(RS.Item("tb2_H09504")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(RS.Item("tb2_H11504")).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(RS.Item("tb2_H09504") >= RS.Item("tb2_H11504"), "○", "×")

                Loop
            End If
            ' Same normal-path disposal as CHK8, which leaves nothing for the Finally block to
            ' release.
            RS.Dispose()
            RS = Nothing

        Catch ex As Exception
            Throw New Exception("基024F1続CHK9 " & ex.Message, ex)
        Finally
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        Return True

    End Function

    '========================================================================================
    Public Function 基024F2CHK(g選択 As Integer) As Boolean
        ' Reads 様式24HF02 on its own, with no join, and checks that H001 holds 1 or 2, writing one
        ' item per matching record.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""

        SQLSTR = "SELECT "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ", tb1.保険者番号 As tb1_保険者番号"
        SQLSTR &= ", tb1.H001 As tb1_H001"
        SQLSTR &= " FROM 様式24HF02 As tb1 "
        ' The selection rule matches the other two checks, so the same insurers are covered.
        SQLSTR &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR " &
             "(" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F2CHK = False
        Try

            RS = dbj.ExecuteSql2(SQLSTR)

            If RS.HasRows Then
                Do Until RS.Read <> True
                    Dim wwGetYear As Date = RS("tb1_年度")
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = RS.Item("tb1_年度") '0.年度 4
                    CHERRW(dc.都道府県番号, OUTCNT) = RS.Item("tb1_都道府県番号") '00.都道府県コード 2
                    CHERRW(dc.保険者番号, OUTCNT) = RS.Item("tb1_保険者番号") '00.保険者番号 2
                    ' A distinct pattern number and form name set these rows apart from the 続 rows
                    ' in CHERRW.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = idCHKKBN.基024F2 '21.帳票種別コード
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その2)"

                    CHERRW(5, OUTCNT) = "K1F2001"
                    CHERRW(89, OUTCNT) = Val(RS.Item("tb1_H001")).ToString("#,0")
                    ' The second-value column holds the text of the allowed answers instead of a
                    ' stored amount.
                    CHERRW(173, OUTCNT) = "「１」・「２」"
                    ' Or evaluates both comparisons. H001=2 gives ○, while 3 or 0 gives ×.
                    CHERRW(257, OUTCNT) = If(RS.Item("tb1_H001") = 1 Or RS.Item("tb1_H001") = 2, "○", "×")

                Loop
            End If
            RS.Dispose()
            RS = Nothing

        Catch ex As Exception
            Throw New Exception("基024F2CHK " & ex.Message, ex)
        Finally
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        ' Returns True once every record has been written, and failures come out as the wrapped
        ' exception.
        Return True
    End Function

End Class
