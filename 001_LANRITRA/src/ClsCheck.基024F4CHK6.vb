' Runs consistency checks for one form by joining the base table 様式24HF04 to a companion table on
' year, prefecture number and insurer number. Each function reads paired figures and appends one
' result row per matching insurer to the shared two-dimensional array CHERRW, using the shared
' OUTCNT as the row count. The year, prefecture and insurer come from the globals gﾈﾝﾄﾞ,
' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and the g選択 argument chooses between one insurer and every
' insurer flagged in 保険者マスタ. For each item pair, a code, both formatted values and a ○/× mark are
' written into four column bands spaced 84 apart. Both functions only grow OUTCNT and CHERRW, so
' rows from successive calls pile up in call order behind whatever was already there.
Option Explicit On
Imports System.Math

Partial Public Class ClsCheck

    ''' <summary>
    ''' Compares twelve pairs from 様式24HF043, each H17 column against the H19 column with the same
    ''' suffix, and returns True once every matching row has been written to CHERRW.
    ''' </summary>
    Function 基024F4CHK6(g選択 As Integer) As Boolean
        ' Declared outside the Try so the Finally block can still reach and dispose a reader left
        ' open when reading fails part-way.
        Dim wexRs As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        ' Columns come in H17/H19 pairs with matching suffixes, and the loop below compares each
        ' H17 value with its partner.
        strSQL &= ", tb2.H17201 As tb2_H17201"
        strSQL &= ", tb2.H19201 As tb2_H19201"
        strSQL &= ", tb2.H17202 As tb2_H17202"
        strSQL &= ", tb2.H19202 As tb2_H19202"
        strSQL &= ", tb2.H17203 As tb2_H17203"
        strSQL &= ", tb2.H19203 As tb2_H19203"
        strSQL &= ", tb2.H17204 As tb2_H17204"
        strSQL &= ", tb2.H19204 As tb2_H19204"

        strSQL &= ", tb2.H17501 As tb2_H17501"
        strSQL &= ", tb2.H19501 As tb2_H19501"
        strSQL &= ", tb2.H17502 As tb2_H17502"
        strSQL &= ", tb2.H19502 As tb2_H19502"
        strSQL &= ", tb2.H17503 As tb2_H17503"
        strSQL &= ", tb2.H19503 As tb2_H19503"
        strSQL &= ", tb2.H17504 As tb2_H17504"
        strSQL &= ", tb2.H19504 As tb2_H19504"

        strSQL &= ", tb2.H17801 As tb2_H17801"
        strSQL &= ", tb2.H19801 As tb2_H19801"
        strSQL &= ", tb2.H17802 As tb2_H17802"
        strSQL &= ", tb2.H19802 As tb2_H19802"
        strSQL &= ", tb2.H17803 As tb2_H17803"
        strSQL &= ", tb2.H19803 As tb2_H19803"
        strSQL &= ", tb2.H17804 As tb2_H17804"
        strSQL &= ", tb2.H19804 As tb2_H19804"
        ' tb1 supplies only the key columns here; all compared figures come from tb2.
        strSQL &= " FROM 様式24HF04 As tb1 "
        ' The inner join keeps only insurers present in both tables for the year and prefecture,
        ' so an insurer missing from 様式24HF043 produces no row and no check result.
        strSQL &= " INNER JOIN 様式24HF043 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' g選択 is inlined as a literal, turning each branch into a constant test. With 0 the clause
        ' reads (0=0 AND tb1.保険者番号=n) OR (0=1 AND …), which selects the single insurer in
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. With 1, only the subquery branch survives, selecting every insurer whose
        ' SEL in 保険者マスタ is 1. Any other value makes both branches false and returns no rows. The
        ' year is quoted as text, while the prefecture and insurer numbers are inlined unquoted.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "


        基024F4CHK6 = False
        ' Any exception from the query or the row loop is rethrown with the method name prefixed,
        ' so the False set above never reaches a caller; the function either returns True or
        ' throws.
        Try
            wexRs = dbj.ExecuteSql2(strSQL)
            ' An empty result skips the loop and leaves OUTCNT and CHERRW unchanged.
            If wexRs.HasRows = True Then
                ' Every row produces a result row whether its pairs pass or fail, because the
                ' marks are recorded rather than used as a filter.
                Do While wexRs.Read
                    Dim w年度 As Date = wexRs("tb1_年度")
                    ' OUTCNT is incremented before the resize so the new row lands one past the
                    ' previous last. For example, with OUTCNT at 3 from earlier checks, this row
                    ' goes to second index 4.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can change only the last dimension, which is why rows use the
                    ' second subscript. The first subscript stays fixed at 0–400, enough for the
                    ' highest field written here (303). Each resize copies the whole array, so the
                    ' cost grows with the total row count.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    ' Key fields go to the dc-named positions so every result row can be traced
                    ' back to its year, prefecture and insurer.
                    CHERRW(dc.年度, OUTCNT) = wexRs("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = wexRs("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = wexRs("tb1_保険者番号")
                    ' Both functions stamp the same pattern number 23 and form name, so their rows
                    ' are labelled alike and differ only in which item columns they fill.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 23
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)"

                    ' Each item uses four fields spaced 84 apart: the code at c, the first value
                    ' at c+84, the second value at c+168 and the mark at c+252. Here c=29 gives
                    ' 113, 197 and 281, and items in this function step by two from 29 to 51.
                    CHERRW(29, OUTCNT) = "K1F4277"
                    ' Val turns the field into a Double, and "#,0" rounds it to a whole number
                    ' with group separators. Under a comma-grouping culture, 1234567.6 is shown as
                    ' 1,234,568.
                    CHERRW(113, OUTCNT) = Val(wexRs("tb2_H17201")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(wexRs("tb2_H19201")).ToString("#,0")
                    ' The mark compares the raw field values rather than the formatted strings, so
                    ' separators and rounding do not affect it. It is ○ when the H17 figure is at
                    ' least the H19 figure (equal values pass) and × otherwise.
                    If wexRs("tb2_H17201") >= wexRs("tb2_H19201") Then
                        CHERRW(281, OUTCNT) = "○"
                    Else
                        CHERRW(281, OUTCNT) = "×"
                    End If
                    CHERRW(31, OUTCNT) = "K1F4279"
                    CHERRW(115, OUTCNT) = Val(wexRs("tb2_H17202")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(wexRs("tb2_H19202")).ToString("#,0")
                    If wexRs("tb2_H17202") >= wexRs("tb2_H19202") Then
                        CHERRW(283, OUTCNT) = "○"
                    Else
                        CHERRW(283, OUTCNT) = "×"
                    End If
                    CHERRW(33, OUTCNT) = "K1F4281"
                    CHERRW(117, OUTCNT) = Val(wexRs("tb2_H17203")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(wexRs("tb2_H19203")).ToString("#,0")
                    If wexRs("tb2_H17203") >= wexRs("tb2_H19203") Then
                        CHERRW(285, OUTCNT) = "○"
                    Else
                        CHERRW(285, OUTCNT) = "×"
                    End If
                    CHERRW(35, OUTCNT) = "K1F4283"
                    CHERRW(119, OUTCNT) = Val(wexRs("tb2_H17204")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(wexRs("tb2_H19204")).ToString("#,0")
                    If wexRs("tb2_H17204") >= wexRs("tb2_H19204") Then
                        CHERRW(287, OUTCNT) = "○"
                    Else
                        CHERRW(287, OUTCNT) = "×"
                    End If

                    ' The 5xx pairs continue the odd column sequence at 37, so their bands are
                    ' 121, 205 and 289.
                    CHERRW(37, OUTCNT) = "K1F4285"
                    CHERRW(121, OUTCNT) = Val(wexRs("tb2_H17501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(wexRs("tb2_H19501")).ToString("#,0")
                    If wexRs("tb2_H17501") >= wexRs("tb2_H19501") Then
                        CHERRW(289, OUTCNT) = "○"
                    Else
                        CHERRW(289, OUTCNT) = "×"
                    End If
                    CHERRW(39, OUTCNT) = "K1F4287"
                    CHERRW(123, OUTCNT) = Val(wexRs("tb2_H17502")).ToString("#,0")
                    CHERRW(207, OUTCNT) = Val(wexRs("tb2_H19502")).ToString("#,0")
                    If wexRs("tb2_H17502") >= wexRs("tb2_H19502") Then
                        CHERRW(291, OUTCNT) = "○"
                    Else
                        CHERRW(291, OUTCNT) = "×"
                    End If
                    CHERRW(41, OUTCNT) = "K1F4289"
                    CHERRW(125, OUTCNT) = Val(wexRs("tb2_H17503")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(wexRs("tb2_H19503")).ToString("#,0")
                    If wexRs("tb2_H17503") >= wexRs("tb2_H19503") Then
                        CHERRW(293, OUTCNT) = "○"
                    Else
                        CHERRW(293, OUTCNT) = "×"
                    End If
                    CHERRW(43, OUTCNT) = "K1F4291"
                    CHERRW(127, OUTCNT) = Val(wexRs("tb2_H17504")).ToString("#,0")
                    CHERRW(211, OUTCNT) = Val(wexRs("tb2_H19504")).ToString("#,0")
                    If wexRs("tb2_H17504") >= wexRs("tb2_H19504") Then
                        CHERRW(295, OUTCNT) = "○"
                    Else
                        CHERRW(295, OUTCNT) = "×"
                    End If

                    ' The 8xx pairs run from 45 to 51, and the mark for 51 at 303 is the highest
                    ' field this function fills.
                    CHERRW(45, OUTCNT) = "K1F4293"
                    CHERRW(129, OUTCNT) = Val(wexRs("tb2_H17801")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(wexRs("tb2_H19801")).ToString("#,0")
                    If wexRs("tb2_H17801") >= wexRs("tb2_H19801") Then
                        CHERRW(297, OUTCNT) = "○"
                    Else
                        CHERRW(297, OUTCNT) = "×"
                    End If
                    CHERRW(47, OUTCNT) = "K1F4295"
                    CHERRW(131, OUTCNT) = Val(wexRs("tb2_H17802")).ToString("#,0")
                    CHERRW(215, OUTCNT) = Val(wexRs("tb2_H19802")).ToString("#,0")
                    If wexRs("tb2_H17802") >= wexRs("tb2_H19802") Then
                        CHERRW(299, OUTCNT) = "○"
                    Else
                        CHERRW(299, OUTCNT) = "×"
                    End If
                    CHERRW(49, OUTCNT) = "K1F4297"
                    CHERRW(133, OUTCNT) = Val(wexRs("tb2_H17803")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(wexRs("tb2_H19803")).ToString("#,0")
                    If wexRs("tb2_H17803") >= wexRs("tb2_H19803") Then
                        CHERRW(301, OUTCNT) = "○"
                    Else
                        CHERRW(301, OUTCNT) = "×"
                    End If
                    CHERRW(51, OUTCNT) = "K1F4299"
                    CHERRW(135, OUTCNT) = Val(wexRs("tb2_H17804")).ToString("#,0")
                    CHERRW(219, OUTCNT) = Val(wexRs("tb2_H19804")).ToString("#,0")
                    If wexRs("tb2_H17804") >= wexRs("tb2_H19804") Then
                        CHERRW(303, OUTCNT) = "○"
                    Else
                        CHERRW(303, OUTCNT) = "×"
                    End If

                Loop
            End If
            ' Disposing and clearing the reader here on success means the Finally block disposes
            ' only a reader that an exception left open, so the normal path disposes it once.
            wexRs.Dispose()
            wexRs = Nothing
        Catch ex As Exception
            ' The caught exception is kept as InnerException, so its stack trace survives the
            ' wrap.
            Throw New Exception("基024F4CHK6 " & ex.Message, ex)
        Finally
            If wexRs IsNot Nothing Then
                wexRs.Dispose()
            End If
        End Try

        基024F4CHK6 = True
    End Function

    ''' <summary>
    ''' Compares twelve pairs, each H21 column of 様式24HF04 against the H22 column of 様式24HF042 with
    ''' the same suffix. It uses the same selection, row layout and error handling as 基024F4CHK6.
    ''' </summary>
    Function 基024F4CHK7(g選択 As Integer) As Boolean
        Dim wexRs As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        ' Unlike 基024F4CHK6, the first value of each pair comes from the base table tb1, and only
        ' the second comes from tb2.
        strSQL &= ", tb1.H21101 As tb1_H21101"
        strSQL &= ", tb1.H21102 As tb1_H21102"
        strSQL &= ", tb1.H21103 As tb1_H21103"
        strSQL &= ", tb1.H21104 As tb1_H21104"
        strSQL &= ", tb1.H21201 As tb1_H21201"
        strSQL &= ", tb1.H21202 As tb1_H21202"
        strSQL &= ", tb1.H21203 As tb1_H21203"
        strSQL &= ", tb1.H21204 As tb1_H21204"
        strSQL &= ", tb1.H21301 As tb1_H21301"
        strSQL &= ", tb1.H21302 As tb1_H21302"
        strSQL &= ", tb1.H21303 As tb1_H21303"
        strSQL &= ", tb1.H21304 As tb1_H21304"

        strSQL &= ", tb2.H22101 As tb2_H22101"
        strSQL &= ", tb2.H22102 As tb2_H22102"
        strSQL &= ", tb2.H22103 As tb2_H22103"
        strSQL &= ", tb2.H22104 As tb2_H22104"
        strSQL &= ", tb2.H22201 As tb2_H22201"
        strSQL &= ", tb2.H22202 As tb2_H22202"
        strSQL &= ", tb2.H22203 As tb2_H22203"
        strSQL &= ", tb2.H22204 As tb2_H22204"
        strSQL &= ", tb2.H22301 As tb2_H22301"
        strSQL &= ", tb2.H22302 As tb2_H22302"
        strSQL &= ", tb2.H22303 As tb2_H22303"
        strSQL &= ", tb2.H22304 As tb2_H22304"
        strSQL &= " FROM 様式24HF04 As tb1 "
        ' Joined with 様式24HF042 rather than 様式24HF043, on the same three keys, so insurers missing
        ' from either table yield no row.
        strSQL &= " INNER JOIN 様式24HF042 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"

        ' Same filter as in 基024F4CHK6: g選択 0 selects the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1
        ' selects every insurer with SEL = 1 in 保険者マスタ, and any other value returns nothing.
        strSQL = strSQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4CHK7 = False
        Try
            wexRs = dbj.ExecuteSql2(strSQL)
            If wexRs.HasRows = True Then
                Do While wexRs.Read
                    Dim w年度 As Date = wexRs("tb1_年度")
                    ' Each matching insurer gets a fresh row after those already written,
                    ' including any rows from 基024F4CHK6 if it ran first.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = wexRs("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = wexRs("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = wexRs("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 23
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)"

                    ' Items here use consecutive columns 5 to 16 rather than every other one, with
                    ' the same spacing of 84. For example, c=5 gives 89, 173 and 257, so the bands
                    ' run 5–16, 89–100, 173–184 and 257–268.
                    CHERRW(5, OUTCNT) = "K4F4001"
                    CHERRW(89, OUTCNT) = Val(wexRs("tb1_H21101")).ToString("#,0")
                    CHERRW(173, OUTCNT) = Val(wexRs("tb2_H22101")).ToString("#,0")
                    ' As in 基024F4CHK6, ○ means the H21 figure in tb1 is at least the H22 figure
                    ' in tb2, and ties pass.
                    If wexRs("tb1_H21101") >= wexRs("tb2_H22101") Then
                        CHERRW(257, OUTCNT) = "○"
                    Else
                        CHERRW(257, OUTCNT) = "×"
                    End If
                    CHERRW(6, OUTCNT) = "K4F4002"
                    CHERRW(90, OUTCNT) = Val(wexRs("tb1_H21102")).ToString("#,0")
                    CHERRW(174, OUTCNT) = Val(wexRs("tb2_H22102")).ToString("#,0")
                    If wexRs("tb1_H21102") >= wexRs("tb2_H22102") Then
                        CHERRW(258, OUTCNT) = "○"
                    Else
                        CHERRW(258, OUTCNT) = "×"
                    End If
                    CHERRW(7, OUTCNT) = "K4F4003"
                    CHERRW(91, OUTCNT) = Val(wexRs("tb1_H21103")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(wexRs("tb2_H22103")).ToString("#,0")
                    If wexRs("tb1_H21103") >= wexRs("tb2_H22103") Then
                        CHERRW(259, OUTCNT) = "○"
                    Else
                        CHERRW(259, OUTCNT) = "×"
                    End If
                    CHERRW(8, OUTCNT) = "K4F4004"
                    CHERRW(92, OUTCNT) = Val(wexRs("tb1_H21104")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(wexRs("tb2_H22104")).ToString("#,0")
                    If wexRs("tb1_H21104") >= wexRs("tb2_H22104") Then
                        CHERRW(260, OUTCNT) = "○"
                    Else
                        CHERRW(260, OUTCNT) = "×"
                    End If

                    ' The 2xx pairs follow at columns 9 to 12, with marks 261 to 264.
                    CHERRW(9, OUTCNT) = "K4F4005"
                    CHERRW(93, OUTCNT) = Val(wexRs("tb1_H21201")).ToString("#,0")
                    CHERRW(177, OUTCNT) = Val(wexRs("tb2_H22201")).ToString("#,0")
                    If wexRs("tb1_H21201") >= wexRs("tb2_H22201") Then
                        CHERRW(261, OUTCNT) = "○"
                    Else
                        CHERRW(261, OUTCNT) = "×"
                    End If
                    CHERRW(10, OUTCNT) = "K4F4006"
                    CHERRW(94, OUTCNT) = Val(wexRs("tb1_H21202")).ToString("#,0")
                    CHERRW(178, OUTCNT) = Val(wexRs("tb2_H22202")).ToString("#,0")
                    If wexRs("tb1_H21202") >= wexRs("tb2_H22202") Then
                        CHERRW(262, OUTCNT) = "○"
                    Else
                        CHERRW(262, OUTCNT) = "×"
                    End If
                    CHERRW(11, OUTCNT) = "K4F4007"
                    CHERRW(95, OUTCNT) = Val(wexRs("tb1_H21203")).ToString("#,0")
                    CHERRW(179, OUTCNT) = Val(wexRs("tb2_H22203")).ToString("#,0")
                    If wexRs("tb1_H21203") >= wexRs("tb2_H22203") Then
                        CHERRW(263, OUTCNT) = "○"
                    Else
                        CHERRW(263, OUTCNT) = "×"
                    End If
                    CHERRW(12, OUTCNT) = "K4F4008"
                    CHERRW(96, OUTCNT) = Val(wexRs("tb1_H21204")).ToString("#,0")
                    CHERRW(180, OUTCNT) = Val(wexRs("tb2_H22204")).ToString("#,0")
                    If wexRs("tb1_H21204") >= wexRs("tb2_H22204") Then
                        CHERRW(264, OUTCNT) = "○"
                    Else
                        CHERRW(264, OUTCNT) = "×"
                    End If

                    ' The 3xx pairs end at column 16, so mark 268 is the highest field this
                    ' function fills.
                    CHERRW(13, OUTCNT) = "K4F4009"
                    CHERRW(97, OUTCNT) = Val(wexRs("tb1_H21301")).ToString("#,0")
                    CHERRW(181, OUTCNT) = Val(wexRs("tb2_H22301")).ToString("#,0")
                    If wexRs("tb1_H21301") >= wexRs("tb2_H22301") Then
                        CHERRW(265, OUTCNT) = "○"
                    Else
                        CHERRW(265, OUTCNT) = "×"
                    End If
                    CHERRW(14, OUTCNT) = "K4F4010"
                    CHERRW(98, OUTCNT) = Val(wexRs("tb1_H21302")).ToString("#,0")
                    CHERRW(182, OUTCNT) = Val(wexRs("tb2_H22302")).ToString("#,0")
                    If wexRs("tb1_H21302") >= wexRs("tb2_H22302") Then
                        CHERRW(266, OUTCNT) = "○"
                    Else
                        CHERRW(266, OUTCNT) = "×"
                    End If
                    CHERRW(15, OUTCNT) = "K4F4011"
                    CHERRW(99, OUTCNT) = Val(wexRs("tb1_H21303")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(wexRs("tb2_H22303")).ToString("#,0")
                    If wexRs("tb1_H21303") >= wexRs("tb2_H22303") Then
                        CHERRW(267, OUTCNT) = "○"
                    Else
                        CHERRW(267, OUTCNT) = "×"
                    End If
                    CHERRW(16, OUTCNT) = "K4F4012"
                    CHERRW(100, OUTCNT) = Val(wexRs("tb1_H21304")).ToString("#,0")
                    CHERRW(184, OUTCNT) = Val(wexRs("tb2_H22304")).ToString("#,0")
                    If wexRs("tb1_H21304") >= wexRs("tb2_H22304") Then
                        CHERRW(268, OUTCNT) = "○"
                    Else
                        CHERRW(268, OUTCNT) = "×"
                    End If

                Loop
            End If
            ' Cleared on success so the Finally block disposes only a reader that an exception
            ' left open.
            wexRs.Dispose()
            wexRs = Nothing
        Catch ex As Exception
            ' Prefixing the method name lets a caller running several checks tell which one
            ' failed, while the wrapped exception keeps the cause.
            Throw New Exception("基024F4CHK7 " & ex.Message, ex)
        Finally
            If wexRs IsNot Nothing Then
                wexRs.Dispose()
            End If
        End Try

        基024F4CHK7 = True
    End Function
End Class
