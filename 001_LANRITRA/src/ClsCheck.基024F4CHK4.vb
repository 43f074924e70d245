' Cross-checks figures between two related tables for form 2-4 supplementary sheet 4 and appends
' one result row per insurer to the shared CHERRW grid. Each function joins 様式24HF04 and 様式24HF042
' on year, prefecture and insurer. The global year and prefecture limit the rows, and g選択 picks
' either the single current insurer or every insurer flagged in 保険者マスタ. For each joined row it
' increments the shared OUTCNT, extends CHERRW's second dimension to match, and fills the key
' fields and pattern 23. It then writes each check as a code, two formatted values and a ○/×
' verdict in slots spaced 84 apart. Each function returns True on success and rethrows any failure
' prefixed with its own name.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsCheck

    '------------------------------------------------------------------------------------

    '基ファイル２－４附表４チェック
    Public Function 基024F4CHK4(ByVal g選択 As Integer) As Boolean
        Dim myReader As OdbcDataReader = Nothing
        Dim SQL As String = ""

        ' Every column gets an alias with a tb1_ or tb2_ prefix, because the reader loop below
        ' looks the values up by those alias names; renaming an alias here means renaming the
        ' matching lookup.
        SQL = "SELECT "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ", tb1.保険者番号 As tb1_保険者番号"
        SQL += ", tb1.H09204 As tb1_H09204"
        SQL += ", tb1.H09401 As tb1_H09401"
        SQL += ", tb1.H09402 As tb1_H09402"
        SQL += ", tb1.H09403 As tb1_H09403"
        SQL += ", tb1.H09404 As tb1_H09404"
        SQL += ", tb1.H09501 As tb1_H09501"
        SQL += ", tb1.H09502 As tb1_H09502"
        SQL += ", tb1.H09503 As tb1_H09503"
        SQL += ", tb1.H09504 As tb1_H09504"
        SQL += ", tb2.H13204 As tb2_H13204"
        SQL += ", tb2.H11204 As tb2_H11204"
        SQL += ", tb2.H15204 As tb2_H15204"
        SQL += ", tb2.H13401 As tb2_H13401"
        SQL += ", tb2.H13402 As tb2_H13402"
        SQL += ", tb2.H13403 As tb2_H13403"
        SQL += ", tb2.H13404 As tb2_H13404"
        SQL += ", tb2.H13501 As tb2_H13501"
        SQL += ", tb2.H11501 As tb2_H11501"
        SQL += ", tb2.H15501 As tb2_H15501"
        SQL += ", tb2.H13502 As tb2_H13502"
        SQL += ", tb2.H11502 As tb2_H11502"
        SQL += ", tb2.H15502 As tb2_H15502"
        SQL += ", tb2.H13503 As tb2_H13503"
        SQL += ", tb2.H11503 As tb2_H11503"
        SQL += ", tb2.H15503 As tb2_H15503"
        SQL += ", tb2.H13504 As tb2_H13504"
        SQL += ", tb2.H11504 As tb2_H11504"
        SQL += ", tb2.H15504 As tb2_H15504"
        SQL += " FROM 様式24HF04 As tb1 "
        ' The inner join drops any insurer that has a row in only one of the two tables, so such
        ' an insurer produces no result row at all.
        SQL += " INNER JOIN 様式24HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 is pasted into the SQL as a literal, so the database picks the branch. With g選択 = 0
        ' the text reads "0=0 AND insurer = current" OR "0=1 AND ...", and only the current
        ' insurer matches. With 1, only insurers whose master SEL is 1 match. Any other value
        ' makes both branches false, giving no rows. The year is quoted as text; the prefecture
        ' and insurer numbers are inserted unquoted. An insurer with no master row gives a NULL
        ' subquery result, so it is excluded.
        SQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4CHK4 = False

        ' The function result was set to False above and becomes True only after this block
        ' finishes. Because the Catch rethrows, callers see either True or an exception.
        Try
            myReader = dbj.ExecuteSql2(SQL)
            If (myReader.HasRows = True) Then

                ' Loops while Read returns True, so each joined row is processed exactly once.
                Do Until myReader.Read() <> True

                    ' Converting the year field to Date makes a value that cannot convert raise an
                    ' exception, which the Catch below rewraps.
                    Dim g年度 As Date = myReader("tb1_年度")

                    ' OUTCNT is shared with the other check routines and is incremented before
                    ' use, so this row lands right after whatever rows were already written.
                    OUTCNT += 1
                    ' ReDim Preserve may only change the last dimension, so rows grow along the
                    ' second index while the 0–400 field index stays fixed; existing rows are
                    ' kept.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = myReader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = myReader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = myReader("tb1_保険者番号")
                    ' Pattern number and form name are the same for both functions, so a result
                    ' row identifies its function only by which slots it fills.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "23"
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)"

                    ' Each check fills four slots spaced 84 apart: the code at n, the left value
                    ' at n+84, the right value at n+168 and the verdict at n+252. For example, 7
                    ' leads to 91, 175 and 259.
                    CHERRW(7, OUTCNT) = "K1F4153"
                    ' Val yields a Double, and "#,0" prints it with thousands separators and no
                    ' decimals; for example 1234567 becomes "1,234,567".
                    CHERRW(91, OUTCNT) = Val(myReader("tb1_H09204")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(myReader("tb2_H13204")).ToString("#,0")
                    ' The verdict compares the raw field objects late-bound under Option Strict
                    ' Off, not the Val results shown beside them. ○ means the left value is at
                    ' least the right one; for example 500 against 300 gives ○, while 300 against
                    ' 500 gives ×.
                    CHERRW(259, OUTCNT) = If(myReader("tb1_H09204") >= myReader("tb2_H13204"), "○", "×")

                    ' This check and the other H11/H15 pairs compare two columns of 様式24HF042
                    ' against each other rather than comparing across the two tables.
                    CHERRW(8, OUTCNT) = "K1F4154"
                    CHERRW(92, OUTCNT) = Val(myReader("tb2_H11204")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(myReader("tb2_H15204")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(myReader("tb2_H11204") >= myReader("tb2_H15204"), "○", "×")

                    CHERRW(23, OUTCNT) = "K1F4169"
                    CHERRW(107, OUTCNT) = Val(myReader("tb1_H09401")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(myReader("tb2_H13401")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(myReader("tb1_H09401") >= myReader("tb2_H13401"), "○", "×")

                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(myReader("tb1_H09402")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(myReader("tb2_H13402")).ToString("#,0")
                    CHERRW(277, OUTCNT) = If(myReader("tb1_H09402") >= myReader("tb2_H13402"), "○", "×")

                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(myReader("tb1_H09403")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(myReader("tb2_H13403")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(myReader("tb1_H09403") >= myReader("tb2_H13403"), "○", "×")

                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(myReader("tb1_H09404")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(myReader("tb2_H13404")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(myReader("tb1_H09404") >= myReader("tb2_H13404"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4183"
                    CHERRW(121, OUTCNT) = Val(myReader("tb1_H09501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(myReader("tb2_H13501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(myReader("tb1_H09501") >= myReader("tb2_H13501"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F4184"
                    CHERRW(122, OUTCNT) = Val(myReader("tb2_H11501")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(myReader("tb2_H15501")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(myReader("tb2_H11501") >= myReader("tb2_H15501"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(myReader("tb1_H09502")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(myReader("tb2_H13502")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(myReader("tb1_H09502") >= myReader("tb2_H13502"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4188"
                    CHERRW(126, OUTCNT) = Val(myReader("tb2_H11502")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(myReader("tb2_H15502")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(myReader("tb2_H11502") >= myReader("tb2_H15502"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(myReader("tb1_H09503")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(myReader("tb2_H13503")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(myReader("tb1_H09503") >= myReader("tb2_H13503"), "○", "×")

                    CHERRW(46, OUTCNT) = "K1F4192"
                    CHERRW(130, OUTCNT) = Val(myReader("tb2_H11503")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(myReader("tb2_H15503")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(myReader("tb2_H11503") >= myReader("tb2_H15503"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(myReader("tb1_H09504")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(myReader("tb2_H13504")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(myReader("tb1_H09504") >= myReader("tb2_H13504"), "○", "×")

                    CHERRW(50, OUTCNT) = "K1F4196"
                    CHERRW(134, OUTCNT) = Val(myReader("tb2_H11504")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(myReader("tb2_H15504")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(myReader("tb2_H11504") >= myReader("tb2_H15504"), "○", "×")

                Loop
            End If
            ' Disposing here and clearing the variable keeps the Finally block from disposing the
            ' reader a second time on the success path.
            myReader.Dispose()
            myReader = Nothing
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is prefixed with
            ' the function name, so the failing check can be told apart.
            Throw New Exception("基024F4CHK4 " & ex.Message, ex)
        Finally
            ' Only reached with a live reader when an exception skipped the disposal above, which
            ' releases the ODBC reader on that path.
            If Not myReader Is Nothing Then
                myReader.Dispose()
            End If
        End Try

        基024F4CHK4 = True

    End Function

    '基ファイル２－４附表４チェック
    Public Function 基024F4CHK5(ByVal g選択 As Integer) As Boolean
        Dim myReader As OdbcDataReader = Nothing
        Dim SQL As String = ""

        ' Same query shape as 基024F4CHK4, but for the 07xx and 08xx item groups. Its tb2 columns
        ' likewise pair H13 against the tb1 values and H11 against H15.
        SQL = "SELECT "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ", tb1.保険者番号 As tb1_保険者番号"
        SQL += ", tb1.H09701 As tb1_H09701"
        SQL += ", tb1.H09702 As tb1_H09702"
        SQL += ", tb1.H09703 As tb1_H09703"
        SQL += ", tb1.H09704 As tb1_H09704"
        SQL += ", tb1.H09801 As tb1_H09801"
        SQL += ", tb1.H09802 As tb1_H09802"
        SQL += ", tb1.H09803 As tb1_H09803"
        SQL += ", tb1.H09804 As tb1_H09804"
        SQL += ", tb2.H13701 As tb2_H13701"
        SQL += ", tb2.H13702 As tb2_H13702"
        SQL += ", tb2.H13703 As tb2_H13703"
        SQL += ", tb2.H13704 As tb2_H13704"
        SQL += ", tb2.H13801 As tb2_H13801"
        SQL += ", tb2.H11801 As tb2_H11801"
        SQL += ", tb2.H15801 As tb2_H15801"
        SQL += ", tb2.H13802 As tb2_H13802"
        SQL += ", tb2.H11802 As tb2_H11802"
        SQL += ", tb2.H15802 As tb2_H15802"
        SQL += ", tb2.H13803 As tb2_H13803"
        SQL += ", tb2.H11803 As tb2_H11803"
        SQL += ", tb2.H15803 As tb2_H15803"
        SQL += ", tb2.H13804 As tb2_H13804"
        SQL += ", tb2.H11804 As tb2_H11804"
        SQL += ", tb2.H15804 As tb2_H15804"
        SQL += " FROM 様式24HF04 As tb1 "
        SQL += " INNER JOIN 様式24HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' Uses the same join and the same g選択 filtering as 基024F4CHK4, so both functions select
        ' the same set of insurers.
        SQL += " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4CHK5 = False

        Try
            myReader = dbj.ExecuteSql2(SQL)
            If (myReader.HasRows = True) Then

                Do Until myReader.Read() <> True

                    Dim g年度 As Date = myReader("tb1_年度")

                    OUTCNT += 1
                    ' Each call appends its own rows, so running both functions for one insurer
                    ' yields two rows. Slots 29, 37, 38, 41 and 42 are used by both functions, but
                    ' on separate rows they do not overwrite each other.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = myReader("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = myReader("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = myReader("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = "23"
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)"

                    ' Slots follow the same n, n+84, n+168, n+252 layout; for example 15 leads to
                    ' 99, 183 and 267.
                    CHERRW(15, OUTCNT) = "K1F4211"
                    CHERRW(99, OUTCNT) = Val(myReader("tb1_H09701")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(myReader("tb2_H13701")).ToString("#,0")
                    CHERRW(267, OUTCNT) = If(myReader("tb1_H09701") >= myReader("tb2_H13701"), "○", "×")

                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(myReader("tb1_H09702")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(myReader("tb2_H13702")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(myReader("tb1_H09702") >= myReader("tb2_H13702"), "○", "×")

                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(myReader("tb1_H09703")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(myReader("tb2_H13703")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(myReader("tb1_H09703") >= myReader("tb2_H13703"), "○", "×")

                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(myReader("tb1_H09704")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(myReader("tb2_H13704")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(myReader("tb1_H09704") >= myReader("tb2_H13704"), "○", "×")

                    ' Here slot 29 is reused for the first 08xx item, whose tb1 value is checked
                    ' against the matching H13 column.
                    CHERRW(29, OUTCNT) = "K1F4225"
                    CHERRW(113, OUTCNT) = Val(myReader("tb1_H09801")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(myReader("tb2_H13801")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(myReader("tb1_H09801") >= myReader("tb2_H13801"), "○", "×")

                    ' Compares H11801 against H15801 within 様式24HF042; ○ when the H11 value is at
                    ' least the H15 value.
                    CHERRW(30, OUTCNT) = "K1F4226"
                    CHERRW(114, OUTCNT) = Val(myReader("tb2_H11801")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(myReader("tb2_H15801")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(myReader("tb2_H11801") >= myReader("tb2_H15801"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(myReader("tb1_H09802")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(myReader("tb2_H13802")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(myReader("tb1_H09802") >= myReader("tb2_H13802"), "○", "×")

                    CHERRW(34, OUTCNT) = "K1F4230"
                    CHERRW(118, OUTCNT) = Val(myReader("tb2_H11802")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(myReader("tb2_H15802")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(myReader("tb2_H11802") >= myReader("tb2_H15802"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(myReader("tb1_H09803")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(myReader("tb2_H13803")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(myReader("tb1_H09803") >= myReader("tb2_H13803"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F4234"
                    CHERRW(122, OUTCNT) = Val(myReader("tb2_H11803")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(myReader("tb2_H15803")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(myReader("tb2_H11803") >= myReader("tb2_H15803"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4237"
                    CHERRW(125, OUTCNT) = Val(myReader("tb1_H09804")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(myReader("tb2_H13804")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(myReader("tb1_H09804") >= myReader("tb2_H13804"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4238"
                    CHERRW(126, OUTCNT) = Val(myReader("tb2_H11804")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(myReader("tb2_H15804")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(myReader("tb2_H11804") >= myReader("tb2_H15804"), "○", "×")

                Loop
            End If
            ' Clearing the variable after disposal keeps the Finally block from disposing it
            ' again.
            myReader.Dispose()
            myReader = Nothing
        Catch ex As Exception
            ' Wraps the failure with this function's name while keeping the original as
            ' InnerException.
            Throw New Exception("基024F4CHK5 " & ex.Message, ex)
        Finally
            ' Releases the reader when an exception left it open.
            If Not myReader Is Nothing Then
                myReader.Dispose()
            End If
        End Try

        基024F4CHK5 = True

    End Function

End Class
