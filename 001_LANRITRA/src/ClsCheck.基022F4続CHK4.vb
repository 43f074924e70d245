' These two checks compare figures between two joined tables and append one result column per
' matched row to the shared array CHERRW, using the shared counter OUTCNT as the column index.
' Each method reads the target year and prefecture from the globals gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. The
' argument g選択 chooses between a single insurer (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) and every insurer flagged in
' 保険者マスタ. For each compared pair, a column receives a check code, both values formatted with
' thousands separators, and ○ or × depending on whether the first value is at least the second.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class ClsCheck

    '検索条件

#Region "基金022－(2)の4続"
    ''' <summary>
    ''' 基金022第22-4-4表続ートCHK
    ''' </summary>
    Public Function 基022F4続CHK4(g選択 As Integer) As Boolean

        ' The reader is declared outside the Try so that the Finally block can still dispose it
        ' when the query or the loop throws.
        Dim dtrThisD As Odbc.OdbcDataReader = Nothing

        'SQL文の組み立て
        Dim SQLtxt As String = ""

        ' Every column gets a tb1_ or tb2_ alias because both tables share the key column names,
        ' and the loop below reads values only by these aliases.
        SQLtxt = "SELECT "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ", tb1.保険者番号 As tb1_保険者番号"
        SQLtxt += ", tb1.H09204 As tb1_H09204"
        SQLtxt += ", tb1.H09401 As tb1_H09401"
        SQLtxt += ", tb1.H09402 As tb1_H09402"
        SQLtxt += ", tb1.H09403 As tb1_H09403"
        SQLtxt += ", tb1.H09404 As tb1_H09404"
        SQLtxt += ", tb1.H09501 As tb1_H09501"
        SQLtxt += ", tb1.H09502 As tb1_H09502"
        SQLtxt += ", tb1.H09503 As tb1_H09503"
        SQLtxt += ", tb1.H09504 As tb1_H09504"
        ' The tb2 columns come in triples (H13xxx, H11xxx, H15xxx). H13xxx is compared against the
        ' tb1 H09xxx column with the same suffix, and H11xxx is compared against H15xxx.
        SQLtxt += ", tb2.H13204 As tb2_H13204"
        SQLtxt += ", tb2.H11204 As tb2_H11204"
        SQLtxt += ", tb2.H15204 As tb2_H15204"
        SQLtxt += ", tb2.H13401 As tb2_H13401"
        SQLtxt += ", tb2.H13402 As tb2_H13402"
        SQLtxt += ", tb2.H13403 As tb2_H13403"
        SQLtxt += ", tb2.H13404 As tb2_H13404"
        SQLtxt += ", tb2.H13501 As tb2_H13501"
        SQLtxt += ", tb2.H11501 As tb2_H11501"
        SQLtxt += ", tb2.H15501 As tb2_H15501"
        SQLtxt += ", tb2.H13502 As tb2_H13502"
        SQLtxt += ", tb2.H11502 As tb2_H11502"
        SQLtxt += ", tb2.H15502 As tb2_H15502"
        SQLtxt += ", tb2.H13503 As tb2_H13503"
        SQLtxt += ", tb2.H11503 As tb2_H11503"
        SQLtxt += ", tb2.H15503 As tb2_H15503"
        SQLtxt += ", tb2.H13504 As tb2_H13504"
        SQLtxt += ", tb2.H11504 As tb2_H11504"
        SQLtxt += ", tb2.H15504 As tb2_H15504"

        ' Because this is an INNER JOIN, an insurer whose year, prefecture and insurer number are
        ' missing from either table produces no row and so no output column.
        SQLtxt += " FROM 様式22HF4N As tb1 "
        SQLtxt += " INNER JOIN 様式22HF42N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' g選択 is spliced in as a literal, so the SQL itself decides which branch applies. For
        ' example, g選択=1 gives "(1=0 AND ...) OR (1=1 AND (subquery)=1)", which keeps only
        ' insurers whose SEL is 1. Any value other than 0 or 1 matches no rows. The year is quoted
        ' as text, while the prefecture and insurer numbers are inserted unquoted.
        SQLtxt += " where tb1.年度='" & gﾈﾝﾄﾞ & "'" & _
            " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
            " AND ((" & g選択 & "=0" & _
            " AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
            " OR (" & g選択 & "=1" & _
            " AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)" & _
            ")" & _
            " "

        基022F4続CHK4 = False
        ' The function name is set to False here, but the only normal exit is Return True, so
        ' callers see True on success and an exception on failure.
        Try

            'データリーダーに該当データを取得する()
            dtrThisD = dbj.ExecuteSql2(SQLtxt)

            ' A reader with no rows skips the loop entirely, leaving OUTCNT and CHERRW unchanged.
            If dtrThisD.HasRows = True Then
                Do While dtrThisD.Read()

                    ' This implicit conversion of the year value to Date is allowed by Option
                    ' Strict Off. A value that cannot be converted raises an exception, which the
                    ' Catch block rethrows.
                    Dim w日付 As Date = dtrThisD("tb1_年度")
                    ' OUTCNT is incremented before the resize so that the new row gets a fresh
                    ' column. For example, if OUTCNT is 5 before this row, it becomes 6, and
                    ' CHERRW becomes 401 x 7 with all existing columns kept.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only change the last dimension, which is why rows are the
                    ' second index. The first dimension stays fixed at 0 to 400 item slots.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dtrThisD("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dtrThisD("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dtrThisD("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 12
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)続"

                    ' Slots follow a fixed offset pattern: the code goes at n, the first value at
                    ' n+84, the second value at n+168 and the ○/× result at n+252. For example, 7
                    ' maps to 91, 175 and 259.
                    CHERRW(7, OUTCNT) = "K1F4153"
                    ' Val turns the reader value into a Double, and "#,0" formats it with group
                    ' separators and no decimals. For example, 1234567 becomes "1,234,567".
                    CHERRW(91, OUTCNT) = Val(dtrThisD("tb1_H09204")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(dtrThisD("tb2_H13204")).ToString("#,0")
                    ' The comparison uses the raw reader objects rather than the Val results,
                    ' relying on late-bound comparison under Option Strict Off. The result is ○
                    ' when the first value is greater than or equal to the second, so equal values
                    ' pass.
                    CHERRW(259, OUTCNT) = If(dtrThisD("tb1_H09204") >= dtrThisD("tb2_H13204"), "○", "×") 'チェック
                    ' This pair and the other slots that compare H11xxx with H15xxx compare two
                    ' tb2 columns with each other instead of comparing tb1 with tb2.
                    CHERRW(8, OUTCNT) = "K1F4154"
                    CHERRW(92, OUTCNT) = Val(dtrThisD("tb2_H11204")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dtrThisD("tb2_H15204")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(dtrThisD("tb2_H11204") >= dtrThisD("tb2_H15204"), "○", "×") 'チェック
                    CHERRW(23, OUTCNT) = "K1F4169"
                    CHERRW(107, OUTCNT) = Val(dtrThisD("tb1_H09401")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(dtrThisD("tb2_H13401")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(dtrThisD("tb1_H09401") >= dtrThisD("tb2_H13401"), "○", "×") 'チェック
                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(dtrThisD("tb1_H09402")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(dtrThisD("tb2_H13402")).ToString("#,0")
                    CHERRW(277, OUTCNT) = If(dtrThisD("tb1_H09402") >= dtrThisD("tb2_H13402"), "○", "×") 'チェック
                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(dtrThisD("tb1_H09403")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(dtrThisD("tb2_H13403")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(dtrThisD("tb1_H09403") >= dtrThisD("tb2_H13403"), "○", "×") 'チェック
                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(dtrThisD("tb1_H09404")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dtrThisD("tb2_H13404")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(dtrThisD("tb1_H09404") >= dtrThisD("tb2_H13404"), "○", "×") 'チェック
                    CHERRW(37, OUTCNT) = "K1F4183"
                    CHERRW(121, OUTCNT) = Val(dtrThisD("tb1_H09501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dtrThisD("tb2_H13501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dtrThisD("tb1_H09501") >= dtrThisD("tb2_H13501"), "○", "×") 'チェック
                    CHERRW(38, OUTCNT) = "K1F4184"
                    CHERRW(122, OUTCNT) = Val(dtrThisD("tb2_H11501")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dtrThisD("tb2_H15501")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dtrThisD("tb2_H11501") >= dtrThisD("tb2_H15501"), "○", "×") 'チェック
                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(dtrThisD("tb1_H09502")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dtrThisD("tb2_H13502")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dtrThisD("tb1_H09502") >= dtrThisD("tb2_H13502"), "○", "×") 'チェック
                    CHERRW(42, OUTCNT) = "K1F4188"
                    CHERRW(126, OUTCNT) = Val(dtrThisD("tb2_H11502")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dtrThisD("tb2_H15502")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dtrThisD("tb2_H11502") >= dtrThisD("tb2_H15502"), "○", "×") 'チェック
                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(dtrThisD("tb1_H09503")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dtrThisD("tb2_H13503")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(dtrThisD("tb1_H09503") >= dtrThisD("tb2_H13503"), "○", "×") 'チェック
                    CHERRW(46, OUTCNT) = "K1F4192"
                    CHERRW(130, OUTCNT) = Val(dtrThisD("tb2_H11503")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dtrThisD("tb2_H15503")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(dtrThisD("tb2_H11503") >= dtrThisD("tb2_H15503"), "○", "×") 'チェック
                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(dtrThisD("tb1_H09504")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dtrThisD("tb2_H13504")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(dtrThisD("tb1_H09504") >= dtrThisD("tb2_H13504"), "○", "×") 'チェック
                    CHERRW(50, OUTCNT) = "K1F4196"
                    CHERRW(134, OUTCNT) = Val(dtrThisD("tb2_H11504")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(dtrThisD("tb2_H15504")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(dtrThisD("tb2_H11504") >= dtrThisD("tb2_H15504"), "○", "×") 'チェック

                Loop
            End If

            ' Setting the variable to Nothing after disposing stops the Finally block from
            ' disposing the reader a second time on the success path.
            dtrThisD.Dispose()
            dtrThisD = Nothing

        Catch ex As Exception
            ' The rethrown exception is prefixed with the method name and keeps the original as
            ' InnerException, so callers can tell which check failed.
            Throw New Exception("基022F4続CHK4 " & ex.Message, ex)
        Finally
            If dtrThisD IsNot Nothing Then
                dtrThisD.Dispose()
            End If
        End Try

        ' Reached only when no exception occurred, so this method never returns False.
        Return True

    End Function

    ''' <summary>
    ''' 基金022第22-4-4表続ートCHK
    ''' </summary>
    Public Function 基022F4続CHK5(g選択 As Integer) As Boolean

        ' This method follows the same query, filter, loop and disposal steps as 基022F4続CHK4, but
        ' checks the 7xx and 8xx column groups instead of 2xx, 4xx and 5xx.
        Dim dtrThisD As Odbc.OdbcDataReader = Nothing

        'SQL文の組み立て
        Dim SQLtxt As String = ""

        ' The aliases again separate tb1 and tb2 columns. As before, the H11xxx/H15xxx triples in
        ' tb2 drive the tb2-only comparisons.
        SQLtxt = "SELECT "
        SQLtxt += " tb1.年度 As tb1_年度"
        SQLtxt += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ", tb1.保険者番号 As tb1_保険者番号"
        SQLtxt += ", tb1.H09701 As tb1_H09701"
        SQLtxt += ", tb1.H09702 As tb1_H09702"
        SQLtxt += ", tb1.H09703 As tb1_H09703"
        SQLtxt += ", tb1.H09704 As tb1_H09704"
        SQLtxt += ", tb1.H09801 As tb1_H09801"
        SQLtxt += ", tb1.H09802 As tb1_H09802"
        SQLtxt += ", tb1.H09803 As tb1_H09803"
        SQLtxt += ", tb1.H09804 As tb1_H09804"
        SQLtxt += ", tb2.H13701 As tb2_H13701"
        SQLtxt += ", tb2.H13702 As tb2_H13702"
        SQLtxt += ", tb2.H13703 As tb2_H13703"
        SQLtxt += ", tb2.H13704 As tb2_H13704"
        SQLtxt += ", tb2.H13801 As tb2_H13801"
        SQLtxt += ", tb2.H11801 As tb2_H11801"
        SQLtxt += ", tb2.H15801 As tb2_H15801"
        SQLtxt += ", tb2.H13802 As tb2_H13802"
        SQLtxt += ", tb2.H11802 As tb2_H11802"
        SQLtxt += ", tb2.H15802 As tb2_H15802"
        SQLtxt += ", tb2.H13803 As tb2_H13803"
        SQLtxt += ", tb2.H11803 As tb2_H11803"
        SQLtxt += ", tb2.H15803 As tb2_H15803"
        SQLtxt += ", tb2.H13804 As tb2_H13804"
        SQLtxt += ", tb2.H11804 As tb2_H11804"
        SQLtxt += ", tb2.H15804 As tb2_H15804"

        SQLtxt += " FROM 様式22HF4N As tb1 "
        SQLtxt += " INNER JOIN 様式22HF42N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' The filter is identical to the one in 基022F4続CHK4, so both methods select the same set
        ' of insurers for a given g選択 and global state.
        SQLtxt += " where tb1.年度='" & gﾈﾝﾄﾞ & "'" & _
            " AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
            " AND ((" & g選択 & "=0" & _
            " AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
            " OR (" & g選択 & "=1" & _
            " AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)" & _
            ")" & _
            " "

        基022F4続CHK5 = False
        Try

            'データリーダーに該当データを取得する()
            dtrThisD = dbj.ExecuteSql2(SQLtxt)

            If dtrThisD.HasRows = True Then
                Do While dtrThisD.Read()

                    ' As in 基022F4続CHK4, a year value that cannot be converted to Date aborts the
                    ' method through the Catch block.
                    Dim w日付 As Date = dtrThisD("tb1_年度")
                    ' Each row appends a new column after any columns that earlier checks,
                    ' including 基022F4続CHK4, have already added to CHERRW.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dtrThisD("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dtrThisD("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dtrThisD("tb1_保険者番号")
                    ' The pattern number and form name are the same as those written by
                    ' 基022F4続CHK4.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 12
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)続"

                    ' The same offsets apply here: slot 15 maps to 99, 183 and 267.
                    CHERRW(15, OUTCNT) = "K1F4211"
                    CHERRW(99, OUTCNT) = Val(dtrThisD("tb1_H09701")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(dtrThisD("tb2_H13701")).ToString("#,0")
                    CHERRW(267, OUTCNT) = If(dtrThisD("tb1_H09701") >= dtrThisD("tb2_H13701"), "○", "×") 'チェック
                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(dtrThisD("tb1_H09702")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(dtrThisD("tb2_H13702")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(dtrThisD("tb1_H09702") >= dtrThisD("tb2_H13702"), "○", "×") 'チェック
                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(dtrThisD("tb1_H09703")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(dtrThisD("tb2_H13703")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(dtrThisD("tb1_H09703") >= dtrThisD("tb2_H13703"), "○", "×") 'チェック
                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(dtrThisD("tb1_H09704")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(dtrThisD("tb2_H13704")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(dtrThisD("tb1_H09704") >= dtrThisD("tb2_H13704"), "○", "×") 'チェック
                    ' Slot 29 is also used by 基022F4続CHK4, but each method writes to its own new
                    ' OUTCNT column, so the values do not overwrite each other.
                    CHERRW(29, OUTCNT) = "K1F4225"
                    CHERRW(113, OUTCNT) = Val(dtrThisD("tb1_H09801")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dtrThisD("tb2_H13801")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(dtrThisD("tb1_H09801") >= dtrThisD("tb2_H13801"), "○", "×") 'チェック
                    ' This is a tb2-only comparison: ○ when H11801 is at least H15801.
                    CHERRW(30, OUTCNT) = "K1F4226"
                    CHERRW(114, OUTCNT) = Val(dtrThisD("tb2_H11801")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(dtrThisD("tb2_H15801")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(dtrThisD("tb2_H11801") >= dtrThisD("tb2_H15801"), "○", "×") 'チェック
                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(dtrThisD("tb1_H09802")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(dtrThisD("tb2_H13802")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(dtrThisD("tb1_H09802") >= dtrThisD("tb2_H13802"), "○", "×") 'チェック
                    CHERRW(34, OUTCNT) = "K1F4230"
                    CHERRW(118, OUTCNT) = Val(dtrThisD("tb2_H11802")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(dtrThisD("tb2_H15802")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(dtrThisD("tb2_H11802") >= dtrThisD("tb2_H15802"), "○", "×") 'チェック
                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(dtrThisD("tb1_H09803")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dtrThisD("tb2_H13803")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dtrThisD("tb1_H09803") >= dtrThisD("tb2_H13803"), "○", "×") 'チェック
                    CHERRW(38, OUTCNT) = "K1F4234"
                    CHERRW(122, OUTCNT) = Val(dtrThisD("tb2_H11803")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dtrThisD("tb2_H15803")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dtrThisD("tb2_H11803") >= dtrThisD("tb2_H15803"), "○", "×") 'チェック
                    CHERRW(41, OUTCNT) = "K1F4237"
                    CHERRW(125, OUTCNT) = Val(dtrThisD("tb1_H09804")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dtrThisD("tb2_H13804")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dtrThisD("tb1_H09804") >= dtrThisD("tb2_H13804"), "○", "×") 'チェック
                    CHERRW(42, OUTCNT) = "K1F4238"
                    CHERRW(126, OUTCNT) = Val(dtrThisD("tb2_H11804")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dtrThisD("tb2_H15804")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dtrThisD("tb2_H11804") >= dtrThisD("tb2_H15804"), "○", "×") 'チェック

                Loop
            End If

            ' Setting the variable to Nothing here, as in the first method, leaves the Finally
            ' cleanup to handle only the exception path.
            dtrThisD.Dispose()
            dtrThisD = Nothing

        Catch ex As Exception
            ' The message prefix names this method so that a failure can be told apart from one in
            ' 基022F4続CHK4.
            Throw New Exception("基022F4続CHK5 " & ex.Message, ex)
        Finally
            If dtrThisD IsNot Nothing Then
                dtrThisD.Dispose()
            End If
        End Try

        ' Like 基022F4続CHK4, this method returns True whenever it completes, and reports failures
        ' only by throwing.
        Return True

    End Function


#End Region


End Class
