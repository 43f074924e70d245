' Builds check rows that compare amounts in 様式23HF01 with the matching amounts in 様式23HF012 for
' the current year and prefecture, and appends them to the shared two-dimensional array CHERRW.
' Each of the three functions runs one joined query through dbj.ExecuteSql2. For every insurer
' returned, it adds one row at the next value of the shared counter OUTCNT. Within a row, eight
' items are laid out as an item ID at column c, the tb1 amount at c+84, the tb2 amount at c+168
' and a ○/× verdict at c+252. Each call only extends CHERRW and OUTCNT, so rows written by earlier
' calls stay in place whatever the call order.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal

Partial Public Class ClsCheck

    '********************************************************************************
    '保健事業（Ⅰ支出額）（都道府県）（様式2-3附表(その1) (７KEY目) 8PG目）
    '********************************************************************************
    Public Function 基023F1CHK6(ByVal g選択 As Integer) As Boolean

        ' Declared outside Try so the Finally block can still dispose the reader if an exception
        ' occurs after the query has opened it.
        Dim dataReader As Odbc.OdbcDataReader = Nothing
        Dim strSelect As String = ""

        ' Every column gets a tb1_/tb2_ alias so the reader can fetch each field by a unique name,
        ' even though both tables share the key column names.
        strSelect = "SELECT "
        strSelect += " tb1.年度 As tb1_年度"
        strSelect += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSelect += ", tb1.保険者番号 As tb1_保険者番号"
        strSelect += ", tb1.H01301 As tb1_H01301"
        strSelect += ", tb1.H01302 As tb1_H01302"
        strSelect += ", tb1.H01303 As tb1_H01303"
        strSelect += ", tb1.H01304 As tb1_H01304"
        strSelect += ", tb1.H01401 As tb1_H01401"
        strSelect += ", tb1.H01402 As tb1_H01402"
        strSelect += ", tb1.H01403 As tb1_H01403"
        strSelect += ", tb1.H01404 As tb1_H01404"
        ' The tb2 columns pair with the tb1 columns by position, H053xx with H013xx and H054xx
        ' with H014xx, and each pair is compared in the loop below.
        strSelect += ", tb2.H05301 As tb2_H05301"
        strSelect += ", tb2.H05302 As tb2_H05302"
        strSelect += ", tb2.H05303 As tb2_H05303"
        strSelect += ", tb2.H05304 As tb2_H05304"
        strSelect += ", tb2.H05401 As tb2_H05401"
        strSelect += ", tb2.H05402 As tb2_H05402"
        strSelect += ", tb2.H05403 As tb2_H05403"
        strSelect += ", tb2.H05404 As tb2_H05404"
        ' The INNER JOIN on year, prefecture and insurer number means an insurer present in only
        ' one of the two tables produces no row and so no check output.
        strSelect += " FROM 様式23HF01 As tb1 "
        strSelect += " INNER JOIN 様式23HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The year goes in as a quoted string literal, while the prefecture and insurer numbers go
        ' in unquoted as numbers. g選択 is inlined as a literal. With g選択=1 the clause reads "(1=0
        ' AND tb1.保険者番号=…) OR (1=1 AND (select SEL …)=1)", so every insurer in the prefecture
        ' whose 保険者マスタ SEL is 1 matches. With 0, only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. Any other value makes
        ' both branches false, so no rows return. An insurer with no master row gets NULL from the
        ' subquery, which never equals 1.
        strSelect += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F1CHK6 = False

        ' The result becomes True only after the Try block finishes, and Catch rethrows. A failure
        ' therefore reaches the caller as an exception, never as a False return.
        Try
            dataReader = dbj.ExecuteSql2(strSelect)
            ' With no matching rows the loop is skipped, OUTCNT and CHERRW stay unchanged, and the
            ' function still returns True.
            If dataReader.HasRows() Then
                While dataReader.Read()

                    Dim DENYMD As Date = dataReader("tb1_年度")

                    ' OUTCNT is shared across calls, so each row lands just after whatever was
                    ' written before. For example, if OUTCNT is 5 and the query returns two rows,
                    ' indexes 6 and 7 are filled and OUTCNT ends at 7.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only change the last dimension, so the column range stays
                    ' fixed at 0 to 400. The row dimension grows by one per row, and existing rows
                    ' are copied into the new array each time.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dataReader("tb1_年度")                       '1.年度
                    CHERRW(dc.都道府県番号, OUTCNT) = dataReader("tb1_都道府県番号")               '2.県番号
                    CHERRW(dc.保険者番号, OUTCNT) = dataReader("tb1_保険者番号")                 '3.保険者番号
                    ' Every row from these three functions carries pattern number 13 and the same
                    ' form name; the rows differ only in which item columns are filled.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 13                                     '4.帳表番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)"                         '5.帳票名称
                    CHERRW(8, OUTCNT) = "K3F1212"                                    '10.項目ID
                    ' Val parses the field's text as a number, and "#,0" adds thousands separators
                    ' and rounds away decimals. For example, 1234567 becomes "1,234,567" and 12.6
                    ' becomes "13".
                    CHERRW(92, OUTCNT) = Val(dataReader("tb1_H01301")).ToString("#,0")  '25.項目値(1)
                    CHERRW(176, OUTCNT) = Val(dataReader("tb2_H05301")).ToString("#,0") '33.項目値(2)
                    ' The verdict compares the raw reader values, not the formatted strings. It
                    ' gives ○ when the tb1 amount is at least the tb2 amount and × otherwise:
                    ' 1,500 against 1,200 gives ○, and 900 against 1,200 gives ×. Under Option
                    ' Strict Off the comparison is resolved at run time from the values' types.
                    CHERRW(260, OUTCNT) = If(dataReader("tb1_H01301") >= dataReader("tb2_H05301"), "○", "×")
                    ' Each item's ID column is followed by its tb1, tb2 and verdict columns at
                    ' +84, +168 and +252, so 12 pairs with 96, 180 and 264.
                    CHERRW(12, OUTCNT) = "K3F1214"                                    '10.項目ID
                    CHERRW(96, OUTCNT) = Val(dataReader("tb1_H01302")).ToString("#,0")  '25.項目値(1)
                    CHERRW(180, OUTCNT) = Val(dataReader("tb2_H05302")).ToString("#,0") '33.項目値(2)
                    CHERRW(264, OUTCNT) = If(dataReader("tb1_H01302") >= dataReader("tb2_H05302"), "○", "×")
                    CHERRW(16, OUTCNT) = "K3F1216"                                    '10.項目ID
                    CHERRW(100, OUTCNT) = Val(dataReader("tb1_H01303")).ToString("#,0")  '25.項目値(1)
                    CHERRW(184, OUTCNT) = Val(dataReader("tb2_H05303")).ToString("#,0") '33.項目値(2)
                    CHERRW(268, OUTCNT) = If(dataReader("tb1_H01303") >= dataReader("tb2_H05303"), "○", "×")
                    CHERRW(20, OUTCNT) = "K3F1218"                                    '10.項目ID
                    CHERRW(104, OUTCNT) = Val(dataReader("tb1_H01304")).ToString("#,0")  '25.項目値(1)
                    CHERRW(188, OUTCNT) = Val(dataReader("tb2_H05304")).ToString("#,0") '33.項目値(2)
                    CHERRW(272, OUTCNT) = If(dataReader("tb1_H01304") >= dataReader("tb2_H05304"), "○", "×")
                    ' Item IDs jump from column 20 to 36 here, so columns 24 to 32 and their
                    ' offset columns are left unset by this function.
                    CHERRW(36, OUTCNT) = "K3F1226"                                    '10.項目ID
                    CHERRW(120, OUTCNT) = Val(dataReader("tb1_H01401")).ToString("#,0")  '25.項目値(1)
                    CHERRW(204, OUTCNT) = Val(dataReader("tb2_H05401")).ToString("#,0") '33.項目値(2)
                    CHERRW(288, OUTCNT) = If(dataReader("tb1_H01401") >= dataReader("tb2_H05401"), "○", "×")
                    CHERRW(40, OUTCNT) = "K3F1228"                                    '10.項目ID
                    CHERRW(124, OUTCNT) = Val(dataReader("tb1_H01402")).ToString("#,0")  '25.項目値(1)
                    CHERRW(208, OUTCNT) = Val(dataReader("tb2_H05402")).ToString("#,0") '33.項目値(2)
                    CHERRW(292, OUTCNT) = If(dataReader("tb1_H01402") >= dataReader("tb2_H05402"), "○", "×")
                    CHERRW(44, OUTCNT) = "K3F1230"                                    '10.項目ID
                    CHERRW(128, OUTCNT) = Val(dataReader("tb1_H01403")).ToString("#,0")  '25.項目値(1)
                    CHERRW(212, OUTCNT) = Val(dataReader("tb2_H05403")).ToString("#,0") '33.項目値(2)
                    CHERRW(296, OUTCNT) = If(dataReader("tb1_H01403") >= dataReader("tb2_H05403"), "○", "×")
                    CHERRW(48, OUTCNT) = "K3F1232"                                    '10.項目ID
                    CHERRW(132, OUTCNT) = Val(dataReader("tb1_H01404")).ToString("#,0")  '25.項目値(1)
                    CHERRW(216, OUTCNT) = Val(dataReader("tb2_H05404")).ToString("#,0") '33.項目値(2)
                    CHERRW(300, OUTCNT) = If(dataReader("tb1_H01404") >= dataReader("tb2_H05404"), "○", "×")

                End While
            End If
            ' Disposing here and clearing the variable keeps the Finally block from disposing the
            ' same reader a second time on the normal path.
            dataReader.Dispose()
            dataReader = Nothing
            ' Exit Try passes control through Finally, which then finds dataReader is Nothing and
            ' does nothing.
            Exit Try

        Catch ex As Exception
            ' The function name is prefixed to the message and the original exception is kept as
            ' InnerException, so the caller can tell which check failed.
            Throw New Exception("基023F1CHK6 " + ex.Message, ex)
        Finally
            ' This is reached on the error path, where the reader may still be open.
            If dataReader IsNot Nothing Then
                dataReader.Dispose()
            End If
        End Try
        基023F1CHK6 = True
    End Function

    '********************************************************************************
    '保健事業（Ⅱ支出額）（都道府県）（様式2-3附表(その1) (７KEY目) 8PG目）
    '********************************************************************************
    Public Function 基023F1CHK7(ByVal g選択 As Integer) As Boolean

        Dim dataReader As Odbc.OdbcDataReader = Nothing
        Dim strSelect As String = ""

        ' Same query shape and selection rule as 基023F1CHK6, but it reads tb1's H015xx/H017xx
        ' columns against tb2's H055xx/H057xx columns.
        strSelect = "SELECT "
        strSelect += " tb1.年度 As tb1_年度"
        strSelect += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSelect += ", tb1.保険者番号 As tb1_保険者番号"
        strSelect += ", tb1.H01501 As tb1_H01501"
        strSelect += ", tb1.H01502 As tb1_H01502"
        strSelect += ", tb1.H01503 As tb1_H01503"
        strSelect += ", tb1.H01504 As tb1_H01504"
        strSelect += ", tb1.H01701 As tb1_H01701"
        strSelect += ", tb1.H01702 As tb1_H01702"
        strSelect += ", tb1.H01703 As tb1_H01703"
        strSelect += ", tb1.H01704 As tb1_H01704"
        strSelect += ", tb2.H05501 As tb2_H05501"
        strSelect += ", tb2.H05502 As tb2_H05502"
        strSelect += ", tb2.H05503 As tb2_H05503"
        strSelect += ", tb2.H05504 As tb2_H05504"
        strSelect += ", tb2.H05701 As tb2_H05701"
        strSelect += ", tb2.H05702 As tb2_H05702"
        strSelect += ", tb2.H05703 As tb2_H05703"
        strSelect += ", tb2.H05704 As tb2_H05704"
        strSelect += " FROM 様式23HF01 As tb1 "
        strSelect += " INNER JOIN 様式23HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        strSelect += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F1CHK7 = False

        Try
            dataReader = dbj.ExecuteSql2(strSelect)
            If dataReader.HasRows() Then
                While dataReader.Read()

                    ' Under Option Strict Off this converts the year field to Date at run time, so
                    ' a value that cannot convert raises an exception that the Catch below wraps.
                    Dim DENYMD As Date = dataReader("tb1_年度")

                    ' Rows from this call follow any rows 基023F1CHK6 has already appended, because
                    ' both use the same OUTCNT.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dataReader("tb1_年度")                       '1.年度
                    CHERRW(dc.都道府県番号, OUTCNT) = dataReader("tb1_都道府県番号")               '2.県番号
                    CHERRW(dc.保険者番号, OUTCNT) = dataReader("tb1_保険者番号")                 '3.保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 13                                     '4.帳表番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)"                         '5.帳票名称
                    ' Item IDs here occupy columns 14 to 26 and 42 to 48. Columns 44 and 48 and
                    ' their offsets are also used by 基023F1CHK6, but each call writes only its own
                    ' new rows, so no existing row is overwritten.
                    CHERRW(14, OUTCNT) = "K3F1240"                                    '10.項目ID
                    CHERRW(98, OUTCNT) = Val(dataReader("tb1_H01501")).ToString("#,0")  '25.項目値(1)
                    CHERRW(182, OUTCNT) = Val(dataReader("tb2_H05501")).ToString("#,0") '33.項目値(2)
                    ' ○ when the tb1 amount is greater than or equal to the tb2 amount; equal
                    ' amounts, such as 0 against 0, also give ○.
                    CHERRW(266, OUTCNT) = If(dataReader("tb1_H01501") >= dataReader("tb2_H05501"), "○", "×")
                    CHERRW(18, OUTCNT) = "K3F1242"                                    '10.項目ID
                    CHERRW(102, OUTCNT) = Val(dataReader("tb1_H01502")).ToString("#,0")  '25.項目値(1)
                    CHERRW(186, OUTCNT) = Val(dataReader("tb2_H05502")).ToString("#,0") '33.項目値(2)
                    CHERRW(270, OUTCNT) = If(dataReader("tb1_H01502") >= dataReader("tb2_H05502"), "○", "×")
                    CHERRW(22, OUTCNT) = "K3F1244"                                    '10.項目ID
                    CHERRW(106, OUTCNT) = Val(dataReader("tb1_H01503")).ToString("#,0")  '25.項目値(1)
                    CHERRW(190, OUTCNT) = Val(dataReader("tb2_H05503")).ToString("#,0") '33.項目値(2)
                    CHERRW(274, OUTCNT) = If(dataReader("tb1_H01503") >= dataReader("tb2_H05503"), "○", "×")
                    CHERRW(26, OUTCNT) = "K3F1246"                                    '10.項目ID
                    CHERRW(110, OUTCNT) = Val(dataReader("tb1_H01504")).ToString("#,0")  '25.項目値(1)
                    CHERRW(194, OUTCNT) = Val(dataReader("tb2_H05504")).ToString("#,0") '33.項目値(2)
                    CHERRW(278, OUTCNT) = If(dataReader("tb1_H01504") >= dataReader("tb2_H05504"), "○", "×")
                    ' The second group starts at column 42 and steps by 2 up to 48, with value
                    ' columns 126 to 132, 210 to 216 and verdict columns 294 to 300.
                    CHERRW(42, OUTCNT) = "K3F1254"                                    '10.項目ID
                    CHERRW(126, OUTCNT) = Val(dataReader("tb1_H01701")).ToString("#,0")  '25.項目値(1)
                    CHERRW(210, OUTCNT) = Val(dataReader("tb2_H05701")).ToString("#,0") '33.項目値(2)
                    CHERRW(294, OUTCNT) = If(dataReader("tb1_H01701") >= dataReader("tb2_H05701"), "○", "×")
                    CHERRW(44, OUTCNT) = "K3F1256"                                    '10.項目ID
                    CHERRW(128, OUTCNT) = Val(dataReader("tb1_H01702")).ToString("#,0")  '25.項目値(1)
                    CHERRW(212, OUTCNT) = Val(dataReader("tb2_H05702")).ToString("#,0") '33.項目値(2)
                    CHERRW(296, OUTCNT) = If(dataReader("tb1_H01702") >= dataReader("tb2_H05702"), "○", "×")
                    CHERRW(46, OUTCNT) = "K3F1258"                                    '10.項目ID
                    CHERRW(130, OUTCNT) = Val(dataReader("tb1_H01703")).ToString("#,0")  '25.項目値(1)
                    CHERRW(214, OUTCNT) = Val(dataReader("tb2_H05703")).ToString("#,0") '33.項目値(2)
                    CHERRW(298, OUTCNT) = If(dataReader("tb1_H01703") >= dataReader("tb2_H05703"), "○", "×")
                    CHERRW(48, OUTCNT) = "K3F1260"                                    '10.項目ID
                    CHERRW(132, OUTCNT) = Val(dataReader("tb1_H01704")).ToString("#,0")  '25.項目値(1)
                    CHERRW(216, OUTCNT) = Val(dataReader("tb2_H05704")).ToString("#,0") '33.項目値(2)
                    CHERRW(300, OUTCNT) = If(dataReader("tb1_H01704") >= dataReader("tb2_H05704"), "○", "×")

                End While
            End If
            dataReader.Dispose()
            dataReader = Nothing
            ' Control moves to Finally, where the cleared reference skips a second Dispose.
            Exit Try

        Catch ex As Exception
            ' The message prefix names this function, which keeps its errors apart from the other
            ' two checks when the caller reports them.
            Throw New Exception("基023F1CHK7 " + ex.Message, ex)
        Finally
            If dataReader IsNot Nothing Then
                dataReader.Dispose()
            End If
        End Try
        基023F1CHK7 = True
    End Function

    '********************************************************************************
    '保健事業（Ⅲ支出額）（都道府県）（様式2-3附表(その1) (７KEY目) 8PG目）
    '********************************************************************************
    Public Function 基023F1CHK8(ByVal g選択 As Integer) As Boolean

        Dim dataReader As Odbc.OdbcDataReader = Nothing
        Dim strSelect As String = ""

        ' Same query shape again, reading tb1's H018xx/H019xx columns against tb2's H058xx/H059xx
        ' columns.
        strSelect = "SELECT "
        strSelect += " tb1.年度 As tb1_年度"
        strSelect += ", tb1.都道府県番号 As tb1_都道府県番号"
        strSelect += ", tb1.保険者番号 As tb1_保険者番号"
        strSelect += ", tb1.H01801 As tb1_H01801"
        strSelect += ", tb1.H01802 As tb1_H01802"
        strSelect += ", tb1.H01803 As tb1_H01803"
        strSelect += ", tb1.H01804 As tb1_H01804"
        strSelect += ", tb1.H01901 As tb1_H01901"
        strSelect += ", tb1.H01902 As tb1_H01902"
        strSelect += ", tb1.H01903 As tb1_H01903"
        strSelect += ", tb1.H01904 As tb1_H01904"
        strSelect += ", tb2.H05801 As tb2_H05801"
        strSelect += ", tb2.H05802 As tb2_H05802"
        strSelect += ", tb2.H05803 As tb2_H05803"
        strSelect += ", tb2.H05804 As tb2_H05804"
        strSelect += ", tb2.H05901 As tb2_H05901"
        strSelect += ", tb2.H05902 As tb2_H05902"
        strSelect += ", tb2.H05903 As tb2_H05903"
        strSelect += ", tb2.H05904 As tb2_H05904"
        strSelect += " FROM 様式23HF01 As tb1 "
        strSelect += " INNER JOIN 様式23HF012 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        strSelect += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基023F1CHK8 = False

        Try
            dataReader = dbj.ExecuteSql2(strSelect)
            If dataReader.HasRows() Then
                While dataReader.Read()

                    Dim DENYMD As Date = dataReader("tb1_年度")

                    OUTCNT = OUTCNT + 1
                    ' The first dimension must stay 400, because Preserve cannot resize it; column
                    ' indexes used below must remain within 0 to 400.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dataReader("tb1_年度")                       '1.年度
                    CHERRW(dc.都道府県番号, OUTCNT) = dataReader("tb1_都道府県番号")               '2.県番号
                    CHERRW(dc.保険者番号, OUTCNT) = dataReader("tb1_保険者番号")                 '3.保険者番号
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 13                                     '4.帳表番号
                    CHERRW(dc.様式名, OUTCNT) = "様式2-3附表(その1)"                         '5.帳票名称
                    ' Item IDs here run 6 to 12 and then 20 to 26, so this function overlaps
                    ' columns with both earlier functions, but only on its own rows.
                    CHERRW(6, OUTCNT) = "K3F1268"                                    '10.項目ID
                    CHERRW(90, OUTCNT) = Val(dataReader("tb1_H01801")).ToString("#,0")  '25.項目値(1)
                    CHERRW(174, OUTCNT) = Val(dataReader("tb2_H05801")).ToString("#,0") '33.項目値(2)
                    ' Because the comparison reads the unformatted reader values, the decimals
                    ' that "#,0" rounds away in the displayed text still affect the verdict.
                    CHERRW(258, OUTCNT) = If(dataReader("tb1_H01801") >= dataReader("tb2_H05801"), "○", "×")
                    CHERRW(8, OUTCNT) = "K3F1270"                                    '10.項目ID
                    CHERRW(92, OUTCNT) = Val(dataReader("tb1_H01802")).ToString("#,0")  '25.項目値(1)
                    CHERRW(176, OUTCNT) = Val(dataReader("tb2_H05802")).ToString("#,0") '33.項目値(2)
                    CHERRW(260, OUTCNT) = If(dataReader("tb1_H01802") >= dataReader("tb2_H05802"), "○", "×")
                    CHERRW(10, OUTCNT) = "K3F1272"                                    '10.項目ID
                    CHERRW(94, OUTCNT) = Val(dataReader("tb1_H01803")).ToString("#,0")  '25.項目値(1)
                    CHERRW(178, OUTCNT) = Val(dataReader("tb2_H05803")).ToString("#,0") '33.項目値(2)
                    CHERRW(262, OUTCNT) = If(dataReader("tb1_H01803") >= dataReader("tb2_H05803"), "○", "×")
                    CHERRW(12, OUTCNT) = "K3F1274"                                    '10.項目ID
                    CHERRW(96, OUTCNT) = Val(dataReader("tb1_H01804")).ToString("#,0")  '25.項目値(1)
                    CHERRW(180, OUTCNT) = Val(dataReader("tb2_H05804")).ToString("#,0") '33.項目値(2)
                    CHERRW(264, OUTCNT) = If(dataReader("tb1_H01804") >= dataReader("tb2_H05804"), "○", "×")
                    ' The second group skips columns 14 to 18, which this function leaves unset.
                    CHERRW(20, OUTCNT) = "K3F1282"                                    '10.項目ID
                    CHERRW(104, OUTCNT) = Val(dataReader("tb1_H01901")).ToString("#,0")  '25.項目値(1)
                    CHERRW(188, OUTCNT) = Val(dataReader("tb2_H05901")).ToString("#,0") '33.項目値(2)
                    CHERRW(272, OUTCNT) = If(dataReader("tb1_H01901") >= dataReader("tb2_H05901"), "○", "×")
                    CHERRW(22, OUTCNT) = "K3F1284"                                    '10.項目ID
                    CHERRW(106, OUTCNT) = Val(dataReader("tb1_H01902")).ToString("#,0")  '25.項目値(1)
                    CHERRW(190, OUTCNT) = Val(dataReader("tb2_H05902")).ToString("#,0") '33.項目値(2)
                    CHERRW(274, OUTCNT) = If(dataReader("tb1_H01902") >= dataReader("tb2_H05902"), "○", "×")
                    CHERRW(24, OUTCNT) = "K3F1286"                                    '10.項目ID
                    CHERRW(108, OUTCNT) = Val(dataReader("tb1_H01903")).ToString("#,0")  '25.項目値(1)
                    CHERRW(192, OUTCNT) = Val(dataReader("tb2_H05903")).ToString("#,0") '33.項目値(2)
                    CHERRW(276, OUTCNT) = If(dataReader("tb1_H01903") >= dataReader("tb2_H05903"), "○", "×")
                    CHERRW(26, OUTCNT) = "K3F1288"                                    '10.項目ID
                    CHERRW(110, OUTCNT) = Val(dataReader("tb1_H01904")).ToString("#,0")  '25.項目値(1)
                    CHERRW(194, OUTCNT) = Val(dataReader("tb2_H05904")).ToString("#,0") '33.項目値(2)
                    CHERRW(278, OUTCNT) = If(dataReader("tb1_H01904") >= dataReader("tb2_H05904"), "○", "×")

                End While
            End If
            dataReader.Dispose()
            dataReader = Nothing
            Exit Try

        Catch ex As Exception
            ' The inner exception is kept, so the database error detail from dbj.ExecuteSql2 or
            ' the reader stays available to the caller.
            Throw New Exception("基023F1CHK8 " + ex.Message, ex)
        Finally
            If dataReader IsNot Nothing Then
                ' Only reached with a live reader when an exception interrupted the loop; on the
                ' normal path the variable is already Nothing.
                dataReader.Dispose()
            End If
        End Try
        基023F1CHK8 = True
    End Function

End Class
