' Compares pairs of figures from the 様式21HF1 form tables for one year and prefecture, and records
' each compared pair in the shared CHERRW result array. Each function joins 様式21HF1 to a companion
' table (様式21HF12 or 様式21HF13) on year, prefecture and insurer. For every joined row it increments
' the shared OUTCNT counter, grows CHERRW by one column and fills that column. Within a column, an
' item's code sits at some index c, the first value at c+84, the second at c+168, and at c+252 a
' mark: ○ when the first value is at least the second, × otherwise. Results from successive calls
' pile up in CHERRW, and OUTCNT always points at the last filled column.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Partial Public Class ClsCheck
    ''' <summary>
    ''' Checks the eight H018xx/H019xx figures of 様式21HF1 against the matching H058xx/H059xx figures
    ''' of 様式21HF12. g選択 sets the insurer scope: 0 checks only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 checks
    ''' every insurer of the prefecture that is flagged in 保険者マスタ. The function returns True
    ''' whenever it completes; failures come back as exceptions, not as False.
    ''' </summary>
    Public Function 基021F1CHK8(ByVal g選択 As Integer) As Boolean
        Dim SQL As String
        Dim dr As OdbcDataReader = Nothing

        'SQL
        SQL = ""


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
        SQL = SQL & " FROM 様式21HF1 As tb1 "
        ' An inner join, so an insurer present in only one of the two tables produces no row and
        ' gets no check.
        SQL = SQL & " INNER JOIN 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is pasted into the SQL as a literal. With g選択=1 the condition reads "(1=0 AND ...)
        ' OR (1=1 AND (select SEL ...)=1)", so only the first branch drops out and rows for
        ' insurers whose SEL is 1 pass. Any value other than 0 or 1 makes both branches false and
        ' returns no rows. The year is quoted as text; the prefecture and insurer numbers are not.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1CHK8 = False

        Try
            dr = dbj.ExecuteSql2(SQL)
            If dr.HasRows = True Then

                ' One CHERRW column is appended per joined row. If the query finds nothing, CHERRW
                ' and OUTCNT stay unchanged.
                While dr.Read = True

                    ' The year value has to convert to Date here. A value that cannot be converted
                    ' raises an exception, which leaves the loop and is reported through the Catch
                    ' below.
                    Dim wk年度 As Date = dr.Item("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only resize the last dimension, so each result is a
                    ' column OUTCNT and the first dimension stays fixed at 0 to 400. Earlier
                    ' columns, including ones written by other checks, keep their contents.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dr.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dr.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dr.Item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 1       '帳票番号　様式番号にできればよかった
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"
                    ' Example of the layout: code at 6, the 様式21HF1 value at 6+84=90, the 様式21HF12
                    ' value at 174, and the mark at 258. The other items repeat this pattern with
                    ' the same offsets.
                    CHERRW(6, OUTCNT) = "K1F1352"
                    ' Val turns the raw column value into a number, then "#,0" formats it with
                    ' thousands separators and no decimals, so 1234567 is shown as 1,234,567.
                    CHERRW(90, OUTCNT) = Val(dr.Item("tb1_H01801")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(dr.Item("tb2_H05801")).ToString("#,0")
                    ' The comparison uses the raw column values, not the Val results, so under
                    ' Option Strict Off its outcome follows the columns' own runtime types. For
                    ' example, 500 against 500 gives ○, and 499 against 500 gives ×.
                    CHERRW(258, OUTCNT) = If(dr.Item("tb1_H01801") >= dr.Item("tb2_H05801"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F1354"
                    CHERRW(92, OUTCNT) = Val(dr.Item("tb1_H01802")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dr.Item("tb2_H05802")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(dr.Item("tb1_H01802") >= dr.Item("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K1F1356"
                    CHERRW(94, OUTCNT) = Val(dr.Item("tb1_H01803")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(dr.Item("tb2_H05803")).ToString("#,0")
                    CHERRW(262, OUTCNT) = If(dr.Item("tb1_H01803") >= dr.Item("tb2_H05803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K1F1358"
                    CHERRW(96, OUTCNT) = Val(dr.Item("tb1_H01804")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(dr.Item("tb2_H05804")).ToString("#,0")
                    CHERRW(264, OUTCNT) = If(dr.Item("tb1_H01804") >= dr.Item("tb2_H05804"), "○", "×")
                    CHERRW(20, OUTCNT) = "K1F1366"
                    CHERRW(104, OUTCNT) = Val(dr.Item("tb1_H01901")).ToString("#,0")
                    CHERRW(188, OUTCNT) = Val(dr.Item("tb2_H05901")).ToString("#,0")
                    CHERRW(272, OUTCNT) = If(dr.Item("tb1_H01901") >= dr.Item("tb2_H05901"), "○", "×")
                    CHERRW(22, OUTCNT) = "K1F1368"
                    CHERRW(106, OUTCNT) = Val(dr.Item("tb1_H01902")).ToString("#,0")
                    CHERRW(190, OUTCNT) = Val(dr.Item("tb2_H05902")).ToString("#,0")
                    CHERRW(274, OUTCNT) = If(dr.Item("tb1_H01902") >= dr.Item("tb2_H05902"), "○", "×")
                    CHERRW(24, OUTCNT) = "K1F1370"
                    CHERRW(108, OUTCNT) = Val(dr.Item("tb1_H01903")).ToString("#,0")
                    CHERRW(192, OUTCNT) = Val(dr.Item("tb2_H05903")).ToString("#,0")
                    CHERRW(276, OUTCNT) = If(dr.Item("tb1_H01903") >= dr.Item("tb2_H05903"), "○", "×")
                    CHERRW(26, OUTCNT) = "K1F1372"
                    CHERRW(110, OUTCNT) = Val(dr.Item("tb1_H01904")).ToString("#,0")
                    CHERRW(194, OUTCNT) = Val(dr.Item("tb2_H05904")).ToString("#,0")
                    CHERRW(278, OUTCNT) = If(dr.Item("tb1_H01904") >= dr.Item("tb2_H05904"), "○", "×")

                End While

            End If
            ' On the normal path the reader is disposed and set to Nothing here, so the Finally
            ' block does not dispose it a second time.
            dr.Dispose()
            dr = Nothing


        Catch ex As Exception
            ' Adds the function name in front of the message and keeps the original exception as
            ' the inner one, so the failing check can be identified.
            Throw New Exception("基021F1CHK8 " & ex.Message, ex)
        Finally
            ' Reached only with a live reader when an exception left the Try early; it closes the
            ' reader on that path.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基021F1CHK8 = True

    End Function
    ''' <summary>
    ''' Uses the same year, prefecture and g選択 scope rules as 基021F1CHK8. Here both compared columns
    ''' come from 様式21HF13: each H093xx to H095xx value is checked against the H113xx to H115xx
    ''' value with the same suffix. 様式21HF1 supplies only the key columns and limits the check to
    ''' insurers present in both tables.
    ''' </summary>
    Public Function 基021F1CHK9(ByVal g選択 As Integer) As Boolean
        Dim SQL As String
        Dim dr As OdbcDataReader = Nothing

        'SQL
        SQL = ""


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
        SQL = SQL & " FROM 様式21HF1 As tb1 "
        ' The join is on the same three keys as in 基021F1CHK8, so an insurer missing from 様式21HF13
        ' is skipped.
        SQL = SQL & " INNER JOIN 様式21HF13 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F1CHK9 = False

        Try
            dr = dbj.ExecuteSql2(SQL)
            If dr.HasRows = True Then

                While dr.Read = True

                    Dim wk年度 As Date = dr.Item("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dr.Item("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dr.Item("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dr.Item("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 1       '帳票番号　様式番号にできればよかった
                    ' Uses the same pattern number and form name as 基021F1CHK8, so both functions'
                    ' rows are labelled under one form. Their items occupy different indexes: 6 to
                    ' 26 there, 29 to 51 here.
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その1)"

                    ' Example of the layout: code at 29, the H09301 value at 113, the H11301 value
                    ' at 197, and the mark at 281. Each later item moves two indexes further on.
                    CHERRW(29, OUTCNT) = "K1F1404"
                    CHERRW(113, OUTCNT) = Val(dr.Item("tb2_H09301")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dr.Item("tb2_H11301")).ToString("#,0")
                    ' Unlike 基021F1CHK8, both sides of this comparison are tb2 columns. The mark
                    ' is ○ when the H093/H094/H095 figure is at least the H113/H114/H115 figure
                    ' with the same suffix.
                    CHERRW(281, OUTCNT) = If(dr.Item("tb2_H09301") >= dr.Item("tb2_H11301"), "○", "×")
                    CHERRW(31, OUTCNT) = "K1F1406"
                    CHERRW(115, OUTCNT) = Val(dr.Item("tb2_H09302")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(dr.Item("tb2_H11302")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(dr.Item("tb2_H09302") >= dr.Item("tb2_H11302"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F1408"
                    CHERRW(117, OUTCNT) = Val(dr.Item("tb2_H09303")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(dr.Item("tb2_H11303")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(dr.Item("tb2_H09303") >= dr.Item("tb2_H11303"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F1410"
                    CHERRW(119, OUTCNT) = Val(dr.Item("tb2_H09304")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(dr.Item("tb2_H11304")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(dr.Item("tb2_H09304") >= dr.Item("tb2_H11304"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F1412"
                    CHERRW(121, OUTCNT) = Val(dr.Item("tb2_H09401")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dr.Item("tb2_H11401")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dr.Item("tb2_H09401") >= dr.Item("tb2_H11401"), "○", "×")
                    CHERRW(39, OUTCNT) = "K1F1414"
                    CHERRW(123, OUTCNT) = Val(dr.Item("tb2_H09402")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(dr.Item("tb2_H11402")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(dr.Item("tb2_H09402") >= dr.Item("tb2_H11402"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F1416"
                    CHERRW(125, OUTCNT) = Val(dr.Item("tb2_H09403")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dr.Item("tb2_H11403")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dr.Item("tb2_H09403") >= dr.Item("tb2_H11403"), "○", "×")
                    CHERRW(43, OUTCNT) = "K1F1418"
                    CHERRW(127, OUTCNT) = Val(dr.Item("tb2_H09404")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(dr.Item("tb2_H11404")).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(dr.Item("tb2_H09404") >= dr.Item("tb2_H11404"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F1420"
                    CHERRW(129, OUTCNT) = Val(dr.Item("tb2_H09501")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dr.Item("tb2_H11501")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(dr.Item("tb2_H09501") >= dr.Item("tb2_H11501"), "○", "×")
                    CHERRW(47, OUTCNT) = "K1F1422"
                    CHERRW(131, OUTCNT) = Val(dr.Item("tb2_H09502")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(dr.Item("tb2_H11502")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(dr.Item("tb2_H09502") >= dr.Item("tb2_H11502"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F1424"
                    CHERRW(133, OUTCNT) = Val(dr.Item("tb2_H09503")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dr.Item("tb2_H11503")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(dr.Item("tb2_H09503") >= dr.Item("tb2_H11503"), "○", "×")
                    CHERRW(51, OUTCNT) = "K1F1426"
                    CHERRW(135, OUTCNT) = Val(dr.Item("tb2_H09504")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(dr.Item("tb2_H11504")).ToString("#,0")
                    CHERRW(303, OUTCNT) = If(dr.Item("tb2_H09504") >= dr.Item("tb2_H11504"), "○", "×")

                End While

            End If
            ' Disposed and set to Nothing on success, so the Finally block only acts after a
            ' failure.
            dr.Dispose()
            dr = Nothing


        Catch ex As Exception
            ' The function name is put in front of the message, as in 基021F1CHK8, and the cause is
            ' kept as the inner exception.
            Throw New Exception("基021F1CHK9 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基021F1CHK9 = True

    End Function

End Class
