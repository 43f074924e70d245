' Cross-checks pairs of figures for the 2-4 supplementary form (part 4, continued) by reading two
' joined tables and appending one result row per matched insurer to the shared CHERRW array. Both
' functions build the same join and filter, and differ only in which column pairs they compare and
' which slots they fill. Each check in a row gets a label code, both values formatted with
' thousands separators, and a ○/× mark saying whether the first value is at least the second.
' OUTCNT is the row counter both functions advance, so successive calls stack their rows after the
' ones already there rather than overwriting them.
Partial Public Class ClsCheck
#Region "【様式２－４－２　附表（その４）続】４－４"
    ''' <summary>
    ''' g選択 picks the scope: 0 checks only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 checks every insurer
    ''' of the prefecture whose 保険者マスタ row has SEL=1; any other value matches no rows, so nothing is
    ''' appended and the call still returns True.
    ''' </summary>
    Public Function 基024F4続CHK3(g選択 As Integer) As Boolean

        Dim dcl As Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        SQL = "SELECT "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ", tb1.保険者番号 As tb1_保険者番号"
        SQL &= ", tb1.H09802 As tb1_H09802"
        SQL &= ", tb1.H09803 As tb1_H09803"
        SQL &= ", tb1.H09804 As tb1_H09804"
        SQL &= ", tb1.H09101 As tb1_H09101"
        SQL &= ", tb1.H09102 As tb1_H09102"
        SQL &= ", tb1.H09103 As tb1_H09103"
        SQL &= ", tb1.H09104 As tb1_H09104"
        SQL &= ", tb1.H09201 As tb1_H09201"
        SQL &= ", tb1.H09202 As tb1_H09202"
        SQL &= ", tb1.H09203 As tb1_H09203"
        SQL &= ", tb2.H13801 As tb2_H13801"
        SQL &= ", tb2.H15801 As tb2_H15801"
        SQL &= ", tb2.H11802 As tb2_H11802"
        SQL &= ", tb2.H13802 As tb2_H13802"
        SQL &= ", tb2.H15802 As tb2_H15802"
        SQL &= ", tb2.H11803 As tb2_H11803"
        SQL &= ", tb2.H13803 As tb2_H13803"
        SQL &= ", tb2.H15803 As tb2_H15803"
        SQL &= ", tb2.H11804 As tb2_H11804"
        SQL &= ", tb2.H13804 As tb2_H13804"
        SQL &= ", tb2.H15804 As tb2_H15804"
        SQL &= ", tb2.H13101 As tb2_H13101"
        SQL &= ", tb2.H13102 As tb2_H13102"
        SQL &= ", tb2.H13103 As tb2_H13103"
        SQL &= ", tb2.H13104 As tb2_H13104"
        SQL &= ", tb2.H13201 As tb2_H13201"
        SQL &= ", tb2.H11201 As tb2_H11201"
        SQL &= ", tb2.H15201 As tb2_H15201"
        SQL &= ", tb2.H13202 As tb2_H13202"
        SQL &= ", tb2.H11202 As tb2_H11202"
        SQL &= ", tb2.H15202 As tb2_H15202"
        SQL &= ", tb2.H13203 As tb2_H13203"
        SQL &= ", tb2.H11203 As tb2_H11203"
        SQL &= ", tb2.H15203 As tb2_H15203"
        SQL &= " FROM 様式24HF04N As tb1 "
        ' The INNER JOIN on year, prefecture and insurer number means an insurer present in only
        ' one of the two tables yields no row and is not checked at all.
        SQL &= " INNER JOIN 様式24HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The scope value is written into the SQL as a literal, so only one side of the OR can be
        ' true for a given call; the year is compared as a quoted string, while prefecture and
        ' insurer numbers are inserted unquoted as numbers.
        SQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4続CHK3 = False
        Try

            dcl = dbj.ExecuteSql2(SQL)

            ' When nothing matches, the loop is skipped and OUTCNT and CHERRW are left exactly as
            ' they were on entry.
            If dcl.HasRows = True Then

                While dcl.Read = True

                    Dim nﾈﾝﾄﾞ As Date = dcl("tb1_年度")

                    ' The counter is bumped before resizing so that the new row index exists; with
                    ' OUTCNT at 5 on entry and two matching insurers, rows 6 and 7 are filled.
                    OUTCNT = OUTCNT + 1
                    ' ReDim Preserve can only grow the last dimension, which is why rows are
                    ' indexed by the second subscript; each resize keeps 401 slots (0 to 400) per
                    ' row and preserves all earlier rows.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    ' These identifying slots are filled identically in both functions, so every
                    ' appended row can be traced back to its year, prefecture, insurer and form.
                    CHERRW(dc.年度, OUTCNT) = dcl("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dcl("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dcl("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 24
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)続"

                    ' Each check uses four slots spaced 84 apart: label at n, first value at n+84,
                    ' second value at n+168, mark at n+252; here n=31 gives 31, 115, 199 and 283.
                    CHERRW(31, OUTCNT) = "K1F4127"
                    ' Val reads the field as a number, and "#,0" groups thousands with no
                    ' decimals, so 1234567 displays as "1,234,567" and 12.6 rounds to "13".
                    CHERRW(115, OUTCNT) = Val(dcl("tb1_H09101")).ToString("#,0")
                    CHERRW(199, OUTCNT) = Val(dcl("tb2_H13101")).ToString("#,0")
                    ' The mark compares the raw field values rather than the Val results: ○ when
                    ' the tb1 figure is greater than or equal to the tb2 figure, × otherwise;
                    ' equal values such as 500 and 500 give ○.
                    CHERRW(283, OUTCNT) = IIf(dcl("tb1_H09101") >= dcl("tb2_H13101"), "○", "×")
                    CHERRW(33, OUTCNT) = "K1F4129"
                    CHERRW(117, OUTCNT) = Val(dcl("tb1_H09102")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(dcl("tb2_H13102")).ToString("#,0")
                    CHERRW(285, OUTCNT) = IIf(dcl("tb1_H09102") >= dcl("tb2_H13102"), "○", "×")
                    CHERRW(35, OUTCNT) = "K1F4131"
                    CHERRW(119, OUTCNT) = Val(dcl("tb1_H09103")).ToString("#,0")
                    CHERRW(203, OUTCNT) = Val(dcl("tb2_H13103")).ToString("#,0")
                    CHERRW(287, OUTCNT) = IIf(dcl("tb1_H09103") >= dcl("tb2_H13103"), "○", "×")
                    CHERRW(37, OUTCNT) = "K1F4133"
                    CHERRW(121, OUTCNT) = Val(dcl("tb1_H09104")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dcl("tb2_H13104")).ToString("#,0")
                    CHERRW(289, OUTCNT) = IIf(dcl("tb1_H09104") >= dcl("tb2_H13104"), "○", "×")

                    ' Slots 39 to 44 and their offset slots are not written by this function, so
                    ' in its rows they keep whatever ReDim gave them.
                    CHERRW(45, OUTCNT) = "K1F4141"
                    CHERRW(129, OUTCNT) = Val(dcl("tb1_H09201")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dcl("tb2_H13201")).ToString("#,0")
                    CHERRW(297, OUTCNT) = IIf(dcl("tb1_H09201") >= dcl("tb2_H13201"), "○", "×")
                    ' Unlike the tb1/tb2 pairs above, this check compares two tb2 columns with
                    ' each other (H11201 against H15201); the same tb2-against-tb2 pattern repeats
                    ' at slots 50 and 54.
                    CHERRW(46, OUTCNT) = "K1F4142"
                    CHERRW(130, OUTCNT) = Val(dcl("tb2_H11201")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dcl("tb2_H15201")).ToString("#,0")
                    CHERRW(298, OUTCNT) = IIf(dcl("tb2_H11201") >= dcl("tb2_H15201"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4145"
                    CHERRW(133, OUTCNT) = Val(dcl("tb1_H09202")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dcl("tb2_H13202")).ToString("#,0")
                    CHERRW(301, OUTCNT) = IIf(dcl("tb1_H09202") >= dcl("tb2_H13202"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4146"
                    CHERRW(134, OUTCNT) = Val(dcl("tb2_H11202")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(dcl("tb2_H15202")).ToString("#,0")
                    CHERRW(302, OUTCNT) = IIf(dcl("tb2_H11202") >= dcl("tb2_H15202"), "○", "×")
                    CHERRW(53, OUTCNT) = "K1F4149"
                    CHERRW(137, OUTCNT) = Val(dcl("tb1_H09203")).ToString("#,0")
                    CHERRW(221, OUTCNT) = Val(dcl("tb2_H13203")).ToString("#,0")
                    CHERRW(305, OUTCNT) = IIf(dcl("tb1_H09203") >= dcl("tb2_H13203"), "○", "×")
                    CHERRW(54, OUTCNT) = "K1F4150"
                    CHERRW(138, OUTCNT) = Val(dcl("tb2_H11203")).ToString("#,0")
                    CHERRW(222, OUTCNT) = Val(dcl("tb2_H15203")).ToString("#,0")
                    CHERRW(306, OUTCNT) = IIf(dcl("tb2_H11203") >= dcl("tb2_H15203"), "○", "×")

                End While
            End If
            ' Disposing and clearing the reader on success lets the Finally block skip a second
            ' Dispose; if anything above throws, the reader is still set and Finally disposes it.
            dcl.Dispose()
            dcl = Nothing
        Catch ex As Exception
            ' The rethrown exception puts the function name in front of the message and keeps the
            ' original as InnerException, so callers can tell which check failed.
            Throw New Exception("基024F4続CHK3 " & ex.Message, ex)
        Finally
            If (dcl Is Nothing) = False Then
                dcl.Dispose()
            End If
        End Try

        ' This line is reached only when no exception escaped, so the caller sees True whether or
        ' not any rows were appended; failures arrive as exceptions instead of a False result.
        Return True

    End Function
#End Region
#Region "【様式２－４－２　附表（その４）続】４－３"
    ''' <summary>
    ''' Same scope rules and row layout as 基024F4続CHK3, applied to a different set of column pairs;
    ''' it reuses slot numbers such as 37, 45, 46, 49 and 50, but always in rows it appends itself,
    ''' so the two functions never write into each other's rows.
    ''' </summary>
    Public Function 基024F4続CHK4(g選択 As Integer) As Boolean

        Dim dcl As Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        SQL = "SELECT "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ", tb1.保険者番号 As tb1_保険者番号"
        SQL &= ", tb1.H09204 As tb1_H09204"
        SQL &= ", tb1.H09401 As tb1_H09401"
        SQL &= ", tb1.H09402 As tb1_H09402"
        SQL &= ", tb1.H09403 As tb1_H09403"
        SQL &= ", tb1.H09404 As tb1_H09404"
        SQL &= ", tb1.H09501 As tb1_H09501"
        SQL &= ", tb1.H09502 As tb1_H09502"
        SQL &= ", tb1.H09503 As tb1_H09503"
        SQL &= ", tb1.H09504 As tb1_H09504"
        SQL &= ", tb2.H13204 As tb2_H13204"
        SQL &= ", tb2.H11204 As tb2_H11204"
        SQL &= ", tb2.H15204 As tb2_H15204"
        SQL &= ", tb2.H13401 As tb2_H13401"
        SQL &= ", tb2.H13402 As tb2_H13402"
        SQL &= ", tb2.H13403 As tb2_H13403"
        SQL &= ", tb2.H13404 As tb2_H13404"
        SQL &= ", tb2.H13501 As tb2_H13501"
        SQL &= ", tb2.H11501 As tb2_H11501"
        SQL &= ", tb2.H15501 As tb2_H15501"
        SQL &= ", tb2.H13502 As tb2_H13502"
        SQL &= ", tb2.H11502 As tb2_H11502"
        SQL &= ", tb2.H15502 As tb2_H15502"
        SQL &= ", tb2.H13503 As tb2_H13503"
        SQL &= ", tb2.H11503 As tb2_H11503"
        SQL &= ", tb2.H15503 As tb2_H15503"
        SQL &= ", tb2.H13504 As tb2_H13504"
        SQL &= ", tb2.H11504 As tb2_H11504"
        SQL &= ", tb2.H15504 As tb2_H15504"
        SQL &= " FROM 様式24HF04N As tb1 "
        SQL &= " INNER JOIN 様式24HF042N As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' The filter is identical to the one in 基024F4続CHK3, so for the same scope both functions
        ' visit the same insurers and each appends one row per insurer.
        SQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基024F4続CHK4 = False
        Try

            dcl = dbj.ExecuteSql2(SQL)

            If dcl.HasRows = True Then

                While dcl.Read = True

                    Dim nﾈﾝﾄﾞ As Date = dcl("tb1_年度")

                    ' Calling 基024F4続CHK3 and then this function for one insurer produces two
                    ' consecutive rows for that insurer, one from each function.
                    OUTCNT = OUTCNT + 1
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = dcl("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = dcl("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = dcl("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 24
                    CHERRW(dc.様式名, OUTCNT) = "様式2-4附表(その4)続"

                    ' With n=7 the value and mark slots are 91, 175 and 259, following the same
                    ' 84-step spacing.
                    CHERRW(7, OUTCNT) = "K1F4153"
                    CHERRW(91, OUTCNT) = Val(dcl("tb1_H09204")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(dcl("tb2_H13204")).ToString("#,0")
                    CHERRW(259, OUTCNT) = IIf(dcl("tb1_H09204") >= dcl("tb2_H13204"), "○", "×")
                    CHERRW(8, OUTCNT) = "K1F4154"
                    ' As in the other function, the second slot of a pair compares two tb2
                    ' columns, here H11204 against H15204.
                    CHERRW(92, OUTCNT) = Val(dcl("tb2_H11204")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(dcl("tb2_H15204")).ToString("#,0")
                    CHERRW(260, OUTCNT) = IIf(dcl("tb2_H11204") >= dcl("tb2_H15204"), "○", "×")

                    ' Slots 9 to 22 are skipped between the 02xx and 04xx blocks, and only odd
                    ' slots 23 to 29 are used in this block.
                    CHERRW(23, OUTCNT) = "K1F4169"
                    CHERRW(107, OUTCNT) = Val(dcl("tb1_H09401")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(dcl("tb2_H13401")).ToString("#,0")
                    CHERRW(275, OUTCNT) = IIf(dcl("tb1_H09401") >= dcl("tb2_H13401"), "○", "×")
                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(dcl("tb1_H09402")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(dcl("tb2_H13402")).ToString("#,0")
                    CHERRW(277, OUTCNT) = IIf(dcl("tb1_H09402") >= dcl("tb2_H13402"), "○", "×")
                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(dcl("tb1_H09403")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(dcl("tb2_H13403")).ToString("#,0")
                    CHERRW(279, OUTCNT) = IIf(dcl("tb1_H09403") >= dcl("tb2_H13403"), "○", "×")
                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(dcl("tb1_H09404")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(dcl("tb2_H13404")).ToString("#,0")
                    CHERRW(281, OUTCNT) = IIf(dcl("tb1_H09404") >= dcl("tb2_H13404"), "○", "×")

                    ' In the 05xx block, the first slot of each pair compares tb1 H095xx with tb2
                    ' H135xx, and the slot right after it compares tb2 H115xx with tb2 H155xx.
                    CHERRW(37, OUTCNT) = "K1F4183"
                    CHERRW(121, OUTCNT) = Val(dcl("tb1_H09501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(dcl("tb2_H13501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = IIf(dcl("tb1_H09501") >= dcl("tb2_H13501"), "○", "×")
                    CHERRW(38, OUTCNT) = "K1F4184"
                    CHERRW(122, OUTCNT) = Val(dcl("tb2_H11501")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(dcl("tb2_H15501")).ToString("#,0")
                    CHERRW(290, OUTCNT) = IIf(dcl("tb2_H11501") >= dcl("tb2_H15501"), "○", "×")
                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(dcl("tb1_H09502")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(dcl("tb2_H13502")).ToString("#,0")
                    CHERRW(293, OUTCNT) = IIf(dcl("tb1_H09502") >= dcl("tb2_H13502"), "○", "×")
                    CHERRW(42, OUTCNT) = "K1F4188"
                    CHERRW(126, OUTCNT) = Val(dcl("tb2_H11502")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(dcl("tb2_H15502")).ToString("#,0")
                    CHERRW(294, OUTCNT) = IIf(dcl("tb2_H11502") >= dcl("tb2_H15502"), "○", "×")
                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(dcl("tb1_H09503")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(dcl("tb2_H13503")).ToString("#,0")
                    CHERRW(297, OUTCNT) = IIf(dcl("tb1_H09503") >= dcl("tb2_H13503"), "○", "×")
                    CHERRW(46, OUTCNT) = "K1F4192"
                    CHERRW(130, OUTCNT) = Val(dcl("tb2_H11503")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(dcl("tb2_H15503")).ToString("#,0")
                    CHERRW(298, OUTCNT) = IIf(dcl("tb2_H11503") >= dcl("tb2_H15503"), "○", "×")
                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(dcl("tb1_H09504")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(dcl("tb2_H13504")).ToString("#,0")
                    CHERRW(301, OUTCNT) = IIf(dcl("tb1_H09504") >= dcl("tb2_H13504"), "○", "×")
                    CHERRW(50, OUTCNT) = "K1F4196"
                    CHERRW(134, OUTCNT) = Val(dcl("tb2_H11504")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(dcl("tb2_H15504")).ToString("#,0")
                    CHERRW(302, OUTCNT) = IIf(dcl("tb2_H11504") >= dcl("tb2_H15504"), "○", "×")

                End While
            End If
            ' This follows the same dispose-then-clear order as 基024F4続CHK3, so the Finally block
            ' disposes the reader only after a failure.
            dcl.Dispose()
            dcl = Nothing
        Catch ex As Exception
            ' The wrapped message names this function, which distinguishes its failures from those
            ' of 基024F4続CHK3, since both run identical SQL shapes.
            Throw New Exception("基024F4続CHK4 " & ex.Message, ex)
        Finally
            If (dcl Is Nothing) = False Then
                dcl.Dispose()
            End If
        End Try

        Return True

    End Function
#End Region
End Class
