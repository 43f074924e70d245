' Adds two database cross-checks that compare figures on joined records for the current year,
' prefecture and selected insurers. Each function builds one SELECT joining 様式24HF04N with a
' second table, reads it through dbj.ExecuteSql2, and appends one CHERRW row per insurer, raising
' the shared counter OUTCNT. Within a row each check fills four columns 84 apart: the check code,
' the left value, the right value, and a ○ or × mark for whether left is at least right. Both
' functions read gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, which must be set before the call, and
' their rows follow whatever earlier checks already stored in CHERRW.
Imports System.Data.Odbc

Partial Public Class ClsCheck

    '様式2-4附表（その4）続用追加チェック(DB)
    Public Function 基024F4続CHK5(g選択 As Integer) As Boolean

        'チェック項目
        Dim DR As OdbcDataReader = Nothing
        Dim SC As String = ""
        Dim wﾈﾝﾄﾞ As Date

        '初期処理
        SC = ""
        ' Every column gets a tb1_ or tb2_ alias, so both tables' fields are read by alias below
        ' and no field name can clash.
        SC = "SELECT "
        SC = SC & " tb1.年度 As tb1_年度"
        SC = SC & ", tb1.都道府県番号 As tb1_都道府県番号"
        SC = SC & ", tb1.保険者番号 As tb1_保険者番号"
        SC = SC & ", tb1.H09701 As tb1_H09701"
        SC = SC & ", tb1.H09702 As tb1_H09702"
        SC = SC & ", tb1.H09703 As tb1_H09703"
        SC = SC & ", tb1.H09704 As tb1_H09704"
        SC = SC & ", tb1.H09801 As tb1_H09801"
        SC = SC & ", tb1.H09802 As tb1_H09802"
        SC = SC & ", tb1.H09803 As tb1_H09803"
        SC = SC & ", tb1.H09804 As tb1_H09804"
        SC = SC & ", tb2.H13701 As tb2_H13701"
        SC = SC & ", tb2.H13702 As tb2_H13702"
        SC = SC & ", tb2.H13703 As tb2_H13703"
        SC = SC & ", tb2.H13704 As tb2_H13704"
        SC = SC & ", tb2.H13801 As tb2_H13801"
        SC = SC & ", tb2.H11801 As tb2_H11801"
        SC = SC & ", tb2.H15801 As tb2_H15801"
        SC = SC & ", tb2.H13802 As tb2_H13802"
        SC = SC & ", tb2.H11802 As tb2_H11802"
        SC = SC & ", tb2.H15802 As tb2_H15802"
        SC = SC & ", tb2.H13803 As tb2_H13803"
        SC = SC & ", tb2.H11803 As tb2_H11803"
        SC = SC & ", tb2.H15803 As tb2_H15803"
        SC = SC & ", tb2.H13804 As tb2_H13804"
        SC = SC & ", tb2.H11804 As tb2_H11804"
        SC = SC & ", tb2.H15804 As tb2_H15804"
        SC = SC & " FROM 様式24HF04N As tb1 "
        ' Because the join is INNER on year, prefecture and insurer, an insurer missing from
        ' either table yields no row and so gets no checks here.
        SC = SC & " INNER JOIN 様式24HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The year is compared as quoted text, while the prefecture and insurer numbers are
        ' inserted unquoted. With g選択 = 0 only the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ matches. With g選択 =
        ' 1 every insurer of the prefecture whose 保険者マスタ row has SEL = 1 matches. Any other value
        ' makes both branches false, so the function adds nothing and still returns True.
        SC = SC & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4続CHK5 = False

        ' The result stays False only while the block runs. Any failure is rethrown, so a normal
        ' return always carries True.
        Try

            DR = dbj.ExecuteSql2(SC)

            ' If no row matches, OUTCNT and CHERRW are left exactly as they were.
            If DR.HasRows Then
                Do While DR.Read()          'レコード取得
                    wﾈﾝﾄﾞ = DR("tb1_年度")

                    ' OUTCNT is incremented before the resize, so each insurer gets a new column
                    ' index. ReDim Preserve can only grow the last dimension, so the 400 must
                    ' match the size CHERRW already has or the resize fails.
                    OUTCNT = OUTCNT + 1
                    '配列のサイズを再定義
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' The key columns and the pattern number 24 identify which insurer and form
                    ' this row belongs to.
                    CHERRW(dc.年度, OUTCNT) = DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DR("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 24
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)続"

                    '①～④が③～⑨に等しい又は大きい
                    'ﾁｪｯｸ項目を設定
                    CHERRW(15, OUTCNT) = "K1F4211"
                    ' Val turns the field into a number and "#,0" groups thousands with no
                    ' decimals, so 1234567 is shown as "1,234,567".
                    CHERRW(99, OUTCNT) = Val(DR("tb1_H09701")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(DR("tb2_H13701")).ToString("#,0")
                    ' The mark compares the raw field values, not the formatted text. For example,
                    ' 500 against 480 gives ○ and 480 against 500 gives ×. Check code column 15
                    ' pairs with value columns 99 and 183 and mark column 267.
                    CHERRW(267, OUTCNT) = If(DR("tb1_H09701") >= DR("tb2_H13701"), "○", "×")

                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(DR("tb1_H09702")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(DR("tb2_H13702")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(DR("tb1_H09702") >= DR("tb2_H13702"), "○", "×")

                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(DR("tb1_H09703")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(DR("tb2_H13703")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(DR("tb1_H09703") >= DR("tb2_H13703"), "○", "×")

                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(DR("tb1_H09704")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(DR("tb2_H13704")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(DR("tb1_H09704") >= DR("tb2_H13704"), "○", "×")

                    '⑨～⑫が⑳に等しい又は大きい
                    'ﾁｪｯｸ項目を設定
                    CHERRW(29, OUTCNT) = "K1F4225"
                    CHERRW(113, OUTCNT) = Val(DR("tb1_H09801")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(DR("tb2_H13801")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(DR("tb1_H09801") >= DR("tb2_H13801"), "○", "×")

                    CHERRW(30, OUTCNT) = "K1F4226"
                    ' Unlike the first pair of each group, this check compares two fields of tb2
                    ' with each other and does not involve tb1.
                    CHERRW(114, OUTCNT) = Val(DR("tb2_H11801")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(DR("tb2_H15801")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(DR("tb2_H11801") >= DR("tb2_H15801"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(DR("tb1_H09802")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(DR("tb2_H13802")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(DR("tb1_H09802") >= DR("tb2_H13802"), "○", "×")

                    CHERRW(34, OUTCNT) = "K1F4230"
                    CHERRW(118, OUTCNT) = Val(DR("tb2_H11802")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(DR("tb2_H15802")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(DR("tb2_H11802") >= DR("tb2_H15802"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(DR("tb1_H09803")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(DR("tb2_H13803")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(DR("tb1_H09803") >= DR("tb2_H13803"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F4234"
                    CHERRW(122, OUTCNT) = Val(DR("tb2_H11803")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(DR("tb2_H15803")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(DR("tb2_H11803") >= DR("tb2_H15803"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4237"
                    CHERRW(125, OUTCNT) = Val(DR("tb1_H09804")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(DR("tb2_H13804")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(DR("tb1_H09804") >= DR("tb2_H13804"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4238"
                    CHERRW(126, OUTCNT) = Val(DR("tb2_H11804")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(DR("tb2_H15804")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(DR("tb2_H11804") >= DR("tb2_H15804"), "○", "×")
                Loop
            End If
            ' Setting DR to Nothing after disposing keeps the Finally block from disposing the
            ' same reader twice.
            DR.Dispose()
            DR = Nothing

        Catch ex As Exception
            ' The function name is added to the message, and the original exception is kept as the
            ' inner exception for the caller.
            Throw New Exception("基024F4続CHK5 " & ex.Message, ex)
        Finally

            ' This runs only when an error left the reader open, so the connection's reader is
            ' released on the failure path too.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基024F4続CHK5 = True

    End Function

    '様式2-4附表（その4）続用追加チェック(DB)
    Public Function 基024F4続CHK6(g選択 As Integer) As Boolean

        'チェック項目
        Dim DR As OdbcDataReader = Nothing
        Dim SC As String = ""
        Dim wﾈﾝﾄﾞ As Date

        '初期処理
        SC = ""
        SC = "SELECT "
        SC = SC & " tb1.年度 As tb1_年度"
        SC = SC & ", tb1.都道府県番号 As tb1_都道府県番号"
        SC = SC & ", tb1.保険者番号 As tb1_保険者番号"
        ' This check reads fields only from the joined tb2 table. tb1 contributes just the key
        ' columns that drive the join and the filter.
        SC = SC & ", tb2.H17201 As tb2_H17201"
        SC = SC & ", tb2.H19201 As tb2_H19201"
        SC = SC & ", tb2.H17202 As tb2_H17202"
        SC = SC & ", tb2.H19202 As tb2_H19202"
        SC = SC & ", tb2.H17203 As tb2_H17203"
        SC = SC & ", tb2.H19203 As tb2_H19203"
        SC = SC & ", tb2.H17204 As tb2_H17204"
        SC = SC & ", tb2.H19204 As tb2_H19204"
        SC = SC & ", tb2.H17501 As tb2_H17501"
        SC = SC & ", tb2.H19501 As tb2_H19501"
        SC = SC & ", tb2.H17502 As tb2_H17502"
        SC = SC & ", tb2.H19502 As tb2_H19502"
        SC = SC & ", tb2.H17503 As tb2_H17503"
        SC = SC & ", tb2.H19503 As tb2_H19503"
        SC = SC & ", tb2.H17504 As tb2_H17504"
        SC = SC & ", tb2.H19504 As tb2_H19504"
        SC = SC & ", tb2.H17801 As tb2_H17801"
        SC = SC & ", tb2.H19801 As tb2_H19801"
        SC = SC & ", tb2.H17802 As tb2_H17802"
        SC = SC & ", tb2.H19802 As tb2_H19802"
        SC = SC & ", tb2.H17803 As tb2_H17803"
        SC = SC & ", tb2.H19803 As tb2_H19803"
        SC = SC & ", tb2.H17804 As tb2_H17804"
        SC = SC & ", tb2.H19804 As tb2_H19804"
        SC = SC & " FROM 様式24HF04N As tb1 "
        ' The join uses the same three keys as 基024F4続CHK5, but against 様式24HF043N.
        SC = SC & " INNER JOIN 様式24HF043N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The insurer filter is identical to 基024F4続CHK5, so the same g選択 values select the same
        ' insurers.
        SC = SC & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4続CHK6 = False

        Try

            DR = dbj.ExecuteSql2(SC)

            If DR.HasRows Then
                Do While DR.Read()          'レコード取得
                    wﾈﾝﾄﾞ = DR("tb1_年度")

                    ' Each call appends its own rows, so an insurer checked by both functions
                    ' appears in two separate CHERRW rows. 基024F4続CHK6 writes check codes at
                    ' columns 29 to 51 in steps of 2, and those never share a row with
                    ' 基024F4続CHK5's columns.
                    OUTCNT = OUTCNT + 1
                    '配列のサイズを再定義
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = DR("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = DR("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = DR("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 24
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)続"

                    'ﾁｪｯｸ項目を設定
                    CHERRW(29, OUTCNT) = "K1F4277"
                    ' Each field here is paired with its partner from the same tb2 row. For
                    ' example, H17201 becomes the left value and H19201 the right value for code
                    ' K1F4277.
                    CHERRW(113, OUTCNT) = Val(DR("tb2_H17201")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(DR("tb2_H19201")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(DR("tb2_H17201") >= DR("tb2_H19201"), "○", "×")

                    CHERRW(31, OUTCNT) = "K1F4279"
                    CHERRW(115, OUTCNT) = Val(DR("tb2_H17202")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(DR("tb2_H19202")).ToString("#,0")
                    CHERRW(283, OUTCNT) = If(DR("tb2_H17202") >= DR("tb2_H19202"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4281"
                    CHERRW(117, OUTCNT) = Val(DR("tb2_H17203")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(DR("tb2_H19203")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(DR("tb2_H17203") >= DR("tb2_H19203"), "○", "×")

                    CHERRW(35, OUTCNT) = "K1F4283"
                    CHERRW(119, OUTCNT) = Val(DR("tb2_H17204")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(DR("tb2_H19204")).ToString("#,0")
                    CHERRW(287, OUTCNT) = If(DR("tb2_H17204") >= DR("tb2_H19204"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4285"
                    CHERRW(121, OUTCNT) = Val(DR("tb2_H17501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(DR("tb2_H19501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(DR("tb2_H17501") >= DR("tb2_H19501"), "○", "×")

                    CHERRW(39, OUTCNT) = "K1F4287"
                    CHERRW(123, OUTCNT) = Val(DR("tb2_H17502")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(DR("tb2_H19502")).ToString("#,0")
                    CHERRW(291, OUTCNT) = If(DR("tb2_H17502") >= DR("tb2_H19502"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4289"
                    CHERRW(125, OUTCNT) = Val(DR("tb2_H17503")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(DR("tb2_H19503")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(DR("tb2_H17503") >= DR("tb2_H19503"), "○", "×")

                    CHERRW(43, OUTCNT) = "K1F4291"
                    CHERRW(127, OUTCNT) = Val(DR("tb2_H17504")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(DR("tb2_H19504")).ToString("#,0")
                    CHERRW(295, OUTCNT) = If(DR("tb2_H17504") >= DR("tb2_H19504"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F4293"
                    CHERRW(129, OUTCNT) = Val(DR("tb2_H17801")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(DR("tb2_H19801")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(DR("tb2_H17801") >= DR("tb2_H19801"), "○", "×")

                    CHERRW(47, OUTCNT) = "K1F4295"
                    CHERRW(131, OUTCNT) = Val(DR("tb2_H17802")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(DR("tb2_H19802")).ToString("#,0")
                    CHERRW(299, OUTCNT) = If(DR("tb2_H17802") >= DR("tb2_H19802"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F4297"
                    CHERRW(133, OUTCNT) = Val(DR("tb2_H17803")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(DR("tb2_H19803")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(DR("tb2_H17803") >= DR("tb2_H19803"), "○", "×")

                    CHERRW(51, OUTCNT) = "K1F4299"
                    CHERRW(135, OUTCNT) = Val(DR("tb2_H17804")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(DR("tb2_H19804")).ToString("#,0")
                    ' The last check puts its code at column 51 and its mark at 51 + 252 = 303,
                    ' well inside the 400 limit set by the resize.
                    CHERRW(303, OUTCNT) = If(DR("tb2_H17804") >= DR("tb2_H19804"), "○", "×")

                Loop
            End If
            DR.Dispose()
            DR = Nothing

        Catch ex As Exception
            ' The wrapped message starts with this function's name, so callers can tell which of
            ' the two checks failed.
            Throw New Exception("基024F4続CHK6 " & ex.Message, ex)
        Finally

            ' This reader is disposed only after an exception, because on success it was already
            ' disposed and set to Nothing.
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基024F4続CHK6 = True

    End Function

End Class
