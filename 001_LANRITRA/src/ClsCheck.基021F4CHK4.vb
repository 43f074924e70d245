' Checks the joined 様式21HF4 and 様式21HF42 records for the year in gﾈﾝﾄﾞ and the prefecture in
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, and adds one result row to the shared CHERRW array for each record. Each
' function builds a SELECT, runs it through dbj.ExecuteSql2, increments the shared OUTCNT counter
' and fills a fixed slot layout: a check code at slot n, the displayed left value at n+84, the
' right value at n+168, and a ○/× verdict at n+252. Because OUTCNT and CHERRW are shared and only
' appended to, the two functions can run in either order. Every row they add carries pattern 5 and
' the same form name.
Option Strict Off
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' Covers the H092xx, H094xx and H095xx groups, 13 comparisons per record. Most compare a
    ''' 様式21HF4 field (H09) with the matching 様式21HF42 field (H13). The K1F4154, 4184, 4188, 4192
    ''' and 4196 checks instead compare two 様式21HF42 fields, H11 against H15.
    ''' </summary>
    Function 基021F4CHK4(ByVal g選択 As Integer) As Boolean
        基021F4CHK4 = False
        Dim sqlstr1 As String

        Dim dbReader As OdbcDataReader = Nothing

        sqlstr1 = ""

        ' The aliases prefix every column with its table alias so that fields with the same name
        ' from both tables stay distinct when read by name below.
        sqlstr1 = "SELECT "
        sqlstr1 = sqlstr1 & " tb1.年度 As tb1_年度"
        sqlstr1 = sqlstr1 & ", tb1.都道府県番号 As tb1_都道府県番号"
        sqlstr1 = sqlstr1 & ", tb1.保険者番号 As tb1_保険者番号"

        sqlstr1 = sqlstr1 & ", tb1.H09204 As tb1_H09204"
        sqlstr1 = sqlstr1 & ", tb1.H09401 As tb1_H09401"
        sqlstr1 = sqlstr1 & ", tb1.H09402 As tb1_H09402"
        sqlstr1 = sqlstr1 & ", tb1.H09403 As tb1_H09403"
        sqlstr1 = sqlstr1 & ", tb1.H09404 As tb1_H09404"

        sqlstr1 = sqlstr1 & ", tb1.H09501 As tb1_H09501"
        sqlstr1 = sqlstr1 & ", tb1.H09502 As tb1_H09502"
        sqlstr1 = sqlstr1 & ", tb1.H09503 As tb1_H09503"
        sqlstr1 = sqlstr1 & ", tb1.H09504 As tb1_H09504"

        sqlstr1 = sqlstr1 & ", tb2.H13204 As tb2_H13204"
        sqlstr1 = sqlstr1 & ", tb2.H11204 As tb2_H11204"
        sqlstr1 = sqlstr1 & ", tb2.H15204 As tb2_H15204"

        sqlstr1 = sqlstr1 & ", tb2.H13401 As tb2_H13401"
        sqlstr1 = sqlstr1 & ", tb2.H13402 As tb2_H13402"
        sqlstr1 = sqlstr1 & ", tb2.H13403 As tb2_H13403"
        sqlstr1 = sqlstr1 & ", tb2.H13404 As tb2_H13404"

        sqlstr1 = sqlstr1 & ", tb2.H13501 As tb2_H13501"
        sqlstr1 = sqlstr1 & ", tb2.H11501 As tb2_H11501"
        sqlstr1 = sqlstr1 & ", tb2.H15501 As tb2_H15501"
        sqlstr1 = sqlstr1 & ", tb2.H13502 As tb2_H13502"
        sqlstr1 = sqlstr1 & ", tb2.H11502 As tb2_H11502"
        sqlstr1 = sqlstr1 & ", tb2.H15502 As tb2_H15502"
        sqlstr1 = sqlstr1 & ", tb2.H13503 As tb2_H13503"
        sqlstr1 = sqlstr1 & ", tb2.H11503 As tb2_H11503"
        sqlstr1 = sqlstr1 & ", tb2.H15503 As tb2_H15503"
        sqlstr1 = sqlstr1 & ", tb2.H13504 As tb2_H13504"
        sqlstr1 = sqlstr1 & ", tb2.H11504 As tb2_H11504"
        sqlstr1 = sqlstr1 & ", tb2.H15504 As tb2_H15504"

        sqlstr1 = sqlstr1 & " FROM 様式21HF4 As tb1 "
        ' The inner join on year, prefecture and insurer number means a record found in only one
        ' of the two tables produces no row and so is never checked.
        sqlstr1 = sqlstr1 & " INNER JOIN 様式21HF42 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is written into the SQL as a literal, so only one branch can be true. With g選択=0 the
        ' text reads "(0=0 AND tb1.保険者番号=…) OR (0=1 AND …)", which restricts the query to the
        ' single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. With 1, it matches every insurer of the prefecture whose
        ' 保険者マスタ row has SEL=1. Any other value matches nothing, and no rows are added.
        sqlstr1 = sqlstr1 & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Try


            dbReader = dbj.ExecuteSql2(sqlstr1)

            ' When there are no rows, the loop is skipped and OUTCNT and CHERRW are left
            ' untouched, but the function still returns True.
            If dbReader.HasRows Then
                While (dbReader.Read)

                    Dim datNen As Date = CDate(dbReader("tb1_年度"))
                    ' OUTCNT is a running count shared across checks. Incrementing it before the
                    ' ReDim makes it the index of the new last row.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve may only change the last dimension, so the slot dimension is
                    ' always re-declared as 400 while the row dimension grows by exactly one per
                    ' record read. Existing rows keep their contents.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' The dc slots identify the record (year, prefecture, insurer) and mark the
                    ' row with pattern number 5 and the form name, both fixed here.
                    CHERRW(dc.年度, OUTCNT) = dbReader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dbReader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dbReader("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 5
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)"

                    ' Slot 7 holds the code, and slots 91, 175 and 259 (7+84, 7+168, 7+252) hold
                    ' its values and verdict. Every pair below follows this same offset scheme, so
                    ' a new check needs all four slots together.
                    CHERRW(7, OUTCNT) = "K1F4153"
                    ' Val parses the field as a number and "#,0" adds thousands separators without
                    ' decimals, so 1234567 is shown as "1,234,567".
                    CHERRW(91, OUTCNT) = Val(dbReader("tb1_H09204")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(dbReader("tb2_H13204")).ToString("#,0")
                    ' The verdict compares the raw reader values under late binding (Option Strict
                    ' Off), not the formatted text. It is ○ when the left value is at least the
                    ' right one, so equal values pass: 500 vs 500 gives ○, and 499 vs 500 gives ×.
                    CHERRW(259, OUTCNT) = If(dbReader("tb1_H09204") >= dbReader("tb2_H13204"), "○", "×")

                    ' Here both sides come from 様式21HF42 (H11 against H15), not from the two
                    ' different tables.
                    CHERRW(8, OUTCNT) = "K1F4154"
                    CHERRW(92, OUTCNT) = Val(dbReader("tb2_H11204")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dbReader("tb2_H15204")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(dbReader("tb2_H11204") >= dbReader("tb2_H15204"), "○", "×")

                    CHERRW(23, OUTCNT) = "K1F4169"
                    CHERRW(107, OUTCNT) = Val(dbReader("tb1_H09401")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(dbReader("tb2_H13401")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(dbReader("tb1_H09401") >= dbReader("tb2_H13401"), "○", "×")

                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(dbReader("tb1_H09402")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(dbReader("tb2_H13402")).ToString("#,0")
                    CHERRW(277, OUTCNT) = If(dbReader("tb1_H09402") >= dbReader("tb2_H13402"), "○", "×")

                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(dbReader("tb1_H09403")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(dbReader("tb2_H13403")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(dbReader("tb1_H09403") >= dbReader("tb2_H13403"), "○", "×")

                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(dbReader("tb1_H09404")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dbReader("tb2_H13404")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(dbReader("tb1_H09404") >= dbReader("tb2_H13404"), "○", "×")

                    ' The H095xx group fills slots 37–50. CHK5 reuses several of these slot
                    ' numbers, which causes no collision because each function writes its own
                    ' rows.
                    CHERRW(37, OUTCNT) = "K1F4183"
                    CHERRW(121, OUTCNT) = Val(dbReader("tb1_H09501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dbReader("tb2_H13501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dbReader("tb1_H09501") >= dbReader("tb2_H13501"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F4184"
                    CHERRW(122, OUTCNT) = Val(dbReader("tb2_H11501")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dbReader("tb2_H15501")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dbReader("tb2_H11501") >= dbReader("tb2_H15501"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(dbReader("tb1_H09502")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dbReader("tb2_H13502")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dbReader("tb1_H09502") >= dbReader("tb2_H13502"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4188"
                    CHERRW(126, OUTCNT) = Val(dbReader("tb2_H11502")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dbReader("tb2_H15502")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dbReader("tb2_H11502") >= dbReader("tb2_H15502"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(dbReader("tb1_H09503")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dbReader("tb2_H13503")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(dbReader("tb1_H09503") >= dbReader("tb2_H13503"), "○", "×")

                    CHERRW(46, OUTCNT) = "K1F4192"
                    CHERRW(130, OUTCNT) = Val(dbReader("tb2_H11503")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dbReader("tb2_H15503")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(dbReader("tb2_H11503") >= dbReader("tb2_H15503"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(dbReader("tb1_H09504")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dbReader("tb2_H13504")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(dbReader("tb1_H09504") >= dbReader("tb2_H13504"), "○", "×")

                    CHERRW(50, OUTCNT) = "K1F4196"
                    CHERRW(134, OUTCNT) = Val(dbReader("tb2_H11504")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(dbReader("tb2_H15504")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(dbReader("tb2_H11504") >= dbReader("tb2_H15504"), "○", "×")

                End While
            End If
            ' The reader is disposed and cleared on the normal path, so the Finally block sees
            ' Nothing and does not dispose it a second time.
            dbReader.Dispose()
            dbReader = Nothing

        Catch ex As Exception
            ' Any failure, whether in the query, a conversion or a comparison, is rethrown with
            ' the method name prefixed to its message, and the original is kept as the inner
            ' exception. Rows already added before the failure stay in CHERRW.
            Throw New Exception("基021F4CHK4 " & ex.Message, ex)
        Finally
            ' Disposes the reader only when an exception skipped the normal cleanup above.
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If
        End Try
        ' The function returns True whenever it completes normally; failures reach the caller only
        ' as exceptions, never as False.
        Return True

    End Function


    ''' <summary>
    ''' Runs the same process as 基021F4CHK4 for the H097xx and H098xx groups, adding a separate row
    ''' per record with 12 comparisons in slots 15–42. H097 fields are compared only across the two
    ''' tables. Each H098 field is compared across the tables and then as an H11 against H15 pair
    ''' within 様式21HF42.
    ''' </summary>
    Function 基021F4CHK5(ByVal g選択 As Integer) As Boolean
        基021F4CHK5 = False
        Dim sqlstr1 As String

        Dim dbReader As OdbcDataReader = Nothing

        sqlstr1 = ""

        sqlstr1 = "SELECT "
        sqlstr1 = sqlstr1 & " tb1.年度 As tb1_年度"
        sqlstr1 = sqlstr1 & ", tb1.都道府県番号 As tb1_都道府県番号"
        sqlstr1 = sqlstr1 & ", tb1.保険者番号 As tb1_保険者番号"

        sqlstr1 = sqlstr1 & ", tb1.H09701 As tb1_H09701"
        sqlstr1 = sqlstr1 & ", tb1.H09702 As tb1_H09702"
        sqlstr1 = sqlstr1 & ", tb1.H09703 As tb1_H09703"
        sqlstr1 = sqlstr1 & ", tb1.H09704 As tb1_H09704"

        sqlstr1 = sqlstr1 & ", tb1.H09801 As tb1_H09801"
        sqlstr1 = sqlstr1 & ", tb1.H09802 As tb1_H09802"
        sqlstr1 = sqlstr1 & ", tb1.H09803 As tb1_H09803"
        sqlstr1 = sqlstr1 & ", tb1.H09804 As tb1_H09804"

        sqlstr1 = sqlstr1 & ", tb2.H13701 As tb2_H13701"
        sqlstr1 = sqlstr1 & ", tb2.H13702 As tb2_H13702"
        sqlstr1 = sqlstr1 & ", tb2.H13703 As tb2_H13703"
        sqlstr1 = sqlstr1 & ", tb2.H13704 As tb2_H13704"

        sqlstr1 = sqlstr1 & ", tb2.H13801 As tb2_H13801"
        sqlstr1 = sqlstr1 & ", tb2.H11801 As tb2_H11801"
        sqlstr1 = sqlstr1 & ", tb2.H15801 As tb2_H15801"
        sqlstr1 = sqlstr1 & ", tb2.H13802 As tb2_H13802"
        sqlstr1 = sqlstr1 & ", tb2.H11802 As tb2_H11802"
        sqlstr1 = sqlstr1 & ", tb2.H15802 As tb2_H15802"
        sqlstr1 = sqlstr1 & ", tb2.H13803 As tb2_H13803"
        sqlstr1 = sqlstr1 & ", tb2.H11803 As tb2_H11803"
        sqlstr1 = sqlstr1 & ", tb2.H15803 As tb2_H15803"
        sqlstr1 = sqlstr1 & ", tb2.H13804 As tb2_H13804"
        sqlstr1 = sqlstr1 & ", tb2.H11804 As tb2_H11804"
        sqlstr1 = sqlstr1 & ", tb2.H15804 As tb2_H15804"

        sqlstr1 = sqlstr1 & " FROM 様式21HF4 As tb1 "
        ' This uses the same join and filter as 基021F4CHK4, so both functions see the same set of
        ' records, and the two rows they add for a record share its year, prefecture and insurer
        ' values.
        sqlstr1 = sqlstr1 & " INNER JOIN 様式21HF42 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択=0 selects only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 selects every insurer flagged
        ' SEL=1 in 保険者マスタ for this prefecture.
        sqlstr1 = sqlstr1 & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Try


            dbReader = dbj.ExecuteSql2(sqlstr1)

            If dbReader.HasRows Then
                While (dbReader.Read)

                    Dim datNen As Date = CDate(dbReader("tb1_年度"))
                    OUTCNT = OUTCNT + 1
                    ' The row count grows by one per record read, while the 400-slot width stays
                    ' fixed because Preserve can only extend the last dimension.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = dbReader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dbReader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dbReader("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 5
                    CHERRW(dc.様式名, OUTCNT) = "様式2-1附表(その4)"

                    ' Code at slot 15, with values at 99 and 183 and the verdict at 267, following
                    ' the +84/+168/+252 offsets.
                    CHERRW(15, OUTCNT) = "K1F4211"
                    CHERRW(99, OUTCNT) = Val(dbReader("tb1_H09701")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(dbReader("tb2_H13701")).ToString("#,0")
                    ' The verdict is ○ when the H09 value is greater than or equal to the H13
                    ' value, for example 10 vs 10 gives ○ and 9 vs 10 gives ×.
                    CHERRW(267, OUTCNT) = If(dbReader("tb1_H09701") >= dbReader("tb2_H13701"), "○", "×")

                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(dbReader("tb1_H09702")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(dbReader("tb2_H13702")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(dbReader("tb1_H09702") >= dbReader("tb2_H13702"), "○", "×")

                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(dbReader("tb1_H09703")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(dbReader("tb2_H13703")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(dbReader("tb1_H09703") >= dbReader("tb2_H13703"), "○", "×")

                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(dbReader("tb1_H09704")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(dbReader("tb2_H13704")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(dbReader("tb1_H09704") >= dbReader("tb2_H13704"), "○", "×")

                    ' From here each H098 field takes two consecutive code slots: the cross-table
                    ' check (for example 29) and the H11/H15 check within 様式21HF42 (30).
                    CHERRW(29, OUTCNT) = "K1F4225"
                    CHERRW(113, OUTCNT) = Val(dbReader("tb1_H09801")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dbReader("tb2_H13801")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(dbReader("tb1_H09801") >= dbReader("tb2_H13801"), "○", "×")

                    CHERRW(30, OUTCNT) = "K1F4226"
                    CHERRW(114, OUTCNT) = Val(dbReader("tb2_H11801")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(dbReader("tb2_H15801")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(dbReader("tb2_H11801") >= dbReader("tb2_H15801"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(dbReader("tb1_H09802")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(dbReader("tb2_H13802")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(dbReader("tb1_H09802") >= dbReader("tb2_H13802"), "○", "×")

                    CHERRW(34, OUTCNT) = "K1F4230"
                    CHERRW(118, OUTCNT) = Val(dbReader("tb2_H11802")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(dbReader("tb2_H15802")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(dbReader("tb2_H11802") >= dbReader("tb2_H15802"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(dbReader("tb1_H09803")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dbReader("tb2_H13803")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(dbReader("tb1_H09803") >= dbReader("tb2_H13803"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F4234"
                    CHERRW(122, OUTCNT) = Val(dbReader("tb2_H11803")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dbReader("tb2_H15803")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(dbReader("tb2_H11803") >= dbReader("tb2_H15803"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4237"
                    CHERRW(125, OUTCNT) = Val(dbReader("tb1_H09804")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dbReader("tb2_H13804")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(dbReader("tb1_H09804") >= dbReader("tb2_H13804"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4238"
                    CHERRW(126, OUTCNT) = Val(dbReader("tb2_H11804")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dbReader("tb2_H15804")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(dbReader("tb2_H11804") >= dbReader("tb2_H15804"), "○", "×")

                End While
            End If
            ' This is the normal-path cleanup; setting the reader to Nothing stops the Finally
            ' block from disposing it again.
            dbReader.Dispose()
            dbReader = Nothing

        Catch ex As Exception
            ' The message is prefixed with this method's name so the caller can tell which check
            ' failed, and the original exception is kept as the inner one.
            Throw New Exception("基021F4CHK5 " & ex.Message, ex)
        Finally
            If dbReader IsNot Nothing Then
                dbReader.Dispose()
            End If
        End Try
        ' Reaching this line always yields True, whether or not any rows were added.
        Return True

    End Function

End Class
