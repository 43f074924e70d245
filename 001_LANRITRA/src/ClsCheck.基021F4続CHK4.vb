' Runs two cross-table checks that join 様式21HF4N with 様式21HF42N on year, prefecture number and
' insurer number, and append one result row per joined record to the shared CHERRW array. Both
' checks filter by the globals gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and advance the shared
' counter OUTCNT, so rows from successive calls pile up instead of overwriting each other. For
' each item, a code, two thousands-formatted values and a ○/× mark go into fixed column slots.
' Option Strict Off lets the Object fields from the reader be compared with >= and assigned to
' Date without explicit casts.
Option Strict Off
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Partial Public Class ClsCheck

#Region "共通関数"

    ''' <summary>
    ''' Checks the 2xx, 4xx and 5xx items. g選択 = 0 limits the run to one insurer, and g選択 = 1 covers
    ''' every flagged insurer in the prefecture. Returns True once all rows are appended, and a
    ''' failure reaches the caller as an exception rather than as False.
    ''' </summary>
    Public Function 基021F4続CHK4(ByVal g選択 As Integer) As Boolean
        Dim _rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        SQLtxt = ""
        SQLtxt = "SELECT "
        ' The tb1_/tb2_ aliases are the exact names the loop passes to _rs(...), so renaming or
        ' adding a column here needs the matching lookup below.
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

        ' Some tb2 items come as a triple (H13xxx, H11xxx, H15xxx). H13xxx is compared against the
        ' tb1 column with the same suffix, and H11xxx is compared against H15xxx.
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

        SQLtxt += " FROM 様式21HF4N As tb1 "

        ' Because this is an inner join, an insurer that has a row in only one of the two tables
        ' yields no output row and is never checked.
        SQLtxt += " INNER JOIN 様式21HF42N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' Both branches are built into the SQL and the database picks one. With g選択 = 1 the text
        ' reads (1=0 AND ...) OR (1=1 AND subquery SEL = 1), which selects every insurer of the
        ' prefecture whose 保険者マスタ row has SEL = 1. Any g選択 other than 0 or 1 makes both branches
        ' false and returns no rows.
        SQLtxt += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F4続CHK4 = False
        Try
            _rs = dbj.ExecuteSql2(SQLtxt)
            ' An empty result adds no rows and leaves OUTCNT unchanged, and the method still
            ' returns True.
            If _rs.HasRows Then
                While _rs.Read
                    ' Under Option Strict Off this is a runtime conversion, so a 年度 value that
                    ' cannot become a Date throws here and ends the run through the Catch.
                    Dim 年度 As Date
                    年度 = _rs("tb1_年度")

                    ' The counter goes up before the resize, so the new row lands at the new upper
                    ' bound. ReDim Preserve can only change the last dimension, so the 0..400
                    ' column range stays fixed and only the row count grows.
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = _rs("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = _rs("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = _rs("tb1_保険者番号")
                    ' Every row from this method and from 基021F4続CHK5 gets the same pattern number
                    ' and form name. The rows differ only in which column slots are filled.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 6
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)続"
                    ' Each item uses four slots spaced 84 apart: code at c, first value at c+84,
                    ' second value at c+168, mark at c+252. For c = 7 those are 91, 175 and 259,
                    ' and an added item must keep this spacing.
                    CHERRW(7, OUTCNT) = "K1F4153"
                    ' Val turns the field into a Double, which "#,0" formats with separators and
                    ' no decimals; 1234567 becomes "1,234,567".
                    CHERRW(91, OUTCNT) = Val(_rs("tb1_H09204")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(_rs("tb2_H13204")).ToString("#,0")
                    ' The mark compares the raw field values, not the formatted strings: 120
                    ' against 100 gives ○, equal values give ○, and 99 against 100 gives ×.
                    CHERRW(259, OUTCNT) = If(_rs("tb1_H09204") >= _rs("tb2_H13204"), "○", "×")
                    ' This item compares two tb2 columns with each other instead of a tb1 column
                    ' against tb2, and it follows the same slot spacing (8, 92, 176, 260).
                    CHERRW(8, OUTCNT) = "K1F4154"
                    CHERRW(92, OUTCNT) = Val(_rs("tb2_H11204")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(_rs("tb2_H15204")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(_rs("tb2_H11204") >= _rs("tb2_H15204"), "○", "×")
                    CHERRW(23, OUTCNT) = "K1F4169"
                    ' Slots 107, 191 and 275 are c+84, c+168 and c+252 for c = 23. The items below
                    ' continue the same pattern at 25, 27, 29 and 37 through 50.
                    CHERRW(107, OUTCNT) = Val(_rs("tb1_H09401")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(_rs("tb2_H13401")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(_rs("tb1_H09401") >= _rs("tb2_H13401"), "○", "×")
                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(_rs("tb1_H09402")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(_rs("tb2_H13402")).ToString("#,0")
                    CHERRW(277, OUTCNT) = If(_rs("tb1_H09402") >= _rs("tb2_H13402"), "○", "×")
                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(_rs("tb1_H09403")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(_rs("tb2_H13403")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(_rs("tb1_H09403") >= _rs("tb2_H13403"), "○", "×")
                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(_rs("tb1_H09404")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(_rs("tb2_H13404")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(_rs("tb1_H09404") >= _rs("tb2_H13404"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4183"
                    CHERRW(121, OUTCNT) = Val(_rs("tb1_H09501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(_rs("tb2_H13501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(_rs("tb1_H09501") >= _rs("tb2_H13501"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F4184"
                    CHERRW(122, OUTCNT) = Val(_rs("tb2_H11501")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(_rs("tb2_H15501")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(_rs("tb2_H11501") >= _rs("tb2_H15501"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(_rs("tb1_H09502")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(_rs("tb2_H13502")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(_rs("tb1_H09502") >= _rs("tb2_H13502"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F4188"
                    CHERRW(126, OUTCNT) = Val(_rs("tb2_H11502")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(_rs("tb2_H15502")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(_rs("tb2_H11502") >= _rs("tb2_H15502"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(_rs("tb1_H09503")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(_rs("tb2_H13503")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(_rs("tb1_H09503") >= _rs("tb2_H13503"), "○", "×")
                    CHERRW(46, OUTCNT) = "K1F4192"
                    CHERRW(130, OUTCNT) = Val(_rs("tb2_H11503")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(_rs("tb2_H15503")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(_rs("tb2_H11503") >= _rs("tb2_H15503"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(_rs("tb1_H09504")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(_rs("tb2_H13504")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(_rs("tb1_H09504") >= _rs("tb2_H13504"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4196"
                    CHERRW(134, OUTCNT) = Val(_rs("tb2_H11504")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(_rs("tb2_H15504")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(_rs("tb2_H11504") >= _rs("tb2_H15504"), "○", "×")
                End While
            End If

            ' Setting the reader to Nothing after disposing it keeps the Finally block from
            ' disposing it a second time on the success path.
            _rs.Dispose()
            _rs = Nothing

        Catch ex As Exception
            ' Prefixing the method name tells the caller which check failed. The original
            ' exception is kept as the inner exception.
            Throw New Exception("基021F4続CHK4 " & ex.Message, ex)

        Finally
            ' Only reached with a live reader when an exception was thrown after ExecuteSql2
            ' returned, so the reader is closed on that path too.
            If _rs IsNot Nothing Then
                _rs.Dispose()
            End If
        End Try

        基021F4続CHK4 = True
    End Function

    ''' <summary>
    ''' Same query shape, filter and row layout as 基021F4続CHK4, applied to the 7xx and 8xx items.
    ''' Each joined record again adds exactly one row and increments OUTCNT once.
    ''' </summary>
    Public Function 基021F4続CHK5(ByVal g選択 As Integer) As Boolean
        Dim _rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""

        SQLtxt = ""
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

        SQLtxt += " FROM 様式21HF4N As tb1 "

        SQLtxt += " INNER JOIN 様式21HF42N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' Identical selection logic to the check above: 0 means the single insurer in
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 means the insurers flagged SEL = 1 in 保険者マスタ.
        SQLtxt += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基021F4続CHK5 = False
        Try
            _rs = dbj.ExecuteSql2(SQLtxt)
            If _rs.HasRows Then
                While _rs.Read
                    Dim 年度 As Date
                    年度 = _rs("tb1_年度")

                    OUTCNT += 1
                    ' This preserves earlier rows, including those written by 基021F4続CHK4, because
                    ' only the row dimension grows.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = _rs("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = _rs("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = _rs("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 6
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)続"
                    ' The 7xx items occupy code slots 15, 17, 19 and 21, with values at +84 and
                    ' +168 and marks at +252; for example, 15 maps to 99, 183 and 267.
                    CHERRW(15, OUTCNT) = "K1F4211"
                    CHERRW(99, OUTCNT) = Val(_rs("tb1_H09701")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(_rs("tb2_H13701")).ToString("#,0")
                    CHERRW(267, OUTCNT) = If(_rs("tb1_H09701") >= _rs("tb2_H13701"), "○", "×")
                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(_rs("tb1_H09702")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(_rs("tb2_H13702")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(_rs("tb1_H09702") >= _rs("tb2_H13702"), "○", "×")
                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(_rs("tb1_H09703")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(_rs("tb2_H13703")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(_rs("tb1_H09703") >= _rs("tb2_H13703"), "○", "×")
                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(_rs("tb1_H09704")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(_rs("tb2_H13704")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(_rs("tb1_H09704") >= _rs("tb2_H13704"), "○", "×")
                    ' Slots 29 through 42 are the same ones 基021F4続CHK4 fills, but each call
                    ' writes to its own new row, so nothing is overwritten.
                    CHERRW(29, OUTCNT) = "K1F4225"
                    CHERRW(113, OUTCNT) = Val(_rs("tb1_H09801")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(_rs("tb2_H13801")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(_rs("tb1_H09801") >= _rs("tb2_H13801"), "○", "×")
                    ' Like the CHK4 pairs, this mark compares H11xxx against H15xxx within tb2. A
                    ' value of ○ means the first is at least the second.
                    CHERRW(30, OUTCNT) = "K1F4226"
                    CHERRW(114, OUTCNT) = Val(_rs("tb2_H11801")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(_rs("tb2_H15801")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(_rs("tb2_H11801") >= _rs("tb2_H15801"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(_rs("tb1_H09802")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(_rs("tb2_H13802")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(_rs("tb1_H09802") >= _rs("tb2_H13802"), "○", "×")
                    CHERRW(34, OUTCNT) = "K1F4230"
                    CHERRW(118, OUTCNT) = Val(_rs("tb2_H11802")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(_rs("tb2_H15802")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(_rs("tb2_H11802") >= _rs("tb2_H15802"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(_rs("tb1_H09803")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(_rs("tb2_H13803")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(_rs("tb1_H09803") >= _rs("tb2_H13803"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F4234"
                    CHERRW(122, OUTCNT) = Val(_rs("tb2_H11803")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(_rs("tb2_H15803")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(_rs("tb2_H11803") >= _rs("tb2_H15803"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F4237"
                    CHERRW(125, OUTCNT) = Val(_rs("tb1_H09804")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(_rs("tb2_H13804")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(_rs("tb1_H09804") >= _rs("tb2_H13804"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F4238"
                    CHERRW(126, OUTCNT) = Val(_rs("tb2_H11804")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(_rs("tb2_H15804")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(_rs("tb2_H11804") >= _rs("tb2_H15804"), "○", "×")
                End While
            End If

            ' Disposing here and then clearing the reference means the Finally block only acts
            ' when an exception skipped these lines.
            _rs.Dispose()
            _rs = Nothing

        Catch ex As Exception
            ' The method name prefix separates this failure from one raised in 基021F4続CHK4.
            Throw New Exception("基021F4続CHK5 " & ex.Message, ex)

        Finally
            If _rs IsNot Nothing Then
                _rs.Dispose()
            End If
        End Try

        基021F4続CHK5 = True
    End Function

#End Region


End Class
